' Draws one page of an invoice each time PrintDocument2 raises PrintPage: a background image, an
' issuer header read from the database, the customer block taken from the form's text boxes, up to
' 20 item rows from DataGridView1, and, on the last page only, the VAT breakdown and totals.
' Paging state lives in fields shared between calls (STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe, RIGHEfatte). Each call moves that state forward, and the last page resets it for
' the next print job. Amounts are formatted by looking for a comma in their text, so the code
' relies on the current culture writing decimals with a comma. Errors after the first query jump
' to Salva, which closes the readers and the connection, shows a message and appends a line to
' Error.log.
Partial Public Class ModFatturaR
    Inherits Form

   ''' <summary>
   ''' The first page expects STARTC and ENDC at 0, NumPagParziale at 1, and NumeroRighe and
   ''' NumPagine taken from DataGridView1. These are the same values the method writes back when it
   ''' finishes the last page.
   ''' </summary>
   Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' While Resume Next is active, a failure to open the connection or to draw the background
        ' is skipped and the page goes on. The handler switches to Salva only at the invoice
        ' query.
        On Error Resume Next
        Dim SQL As String
        Dim comMod As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comMod.Connection = objConnection

        Dim pto As Integer = 0
        Dim resto As String

        ' Six fonts are created for each page. All of them are disposed at the end on both the
        ' normal and the error path, because execution reaches the Dispose line either way.
        Dim Ft10 As New Font("Arial", 8)
        Dim Ft12 As New Font("Arial", 10)
        Dim Ft14b As New Font("Arial", 11, FontStyle.Bold)
        Dim Ft12b As New Font("Arial", 10)
        Dim Ft20 As New Font("Arial", 16, FontStyle.Bold)
        Dim Ft7b As New Font("Arial", 7, FontStyle.Bold)



        ' The background is drawn first, at 800 by 1200 units, so every later string lands on top
        ' of it. If the image is missing, the draw fails silently under Resume Next.
        e.Graphics.DrawImage(My.Forms.ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        On Error GoTo Salva
        ' Finds the invoice by number and year among rows with an empty Numerazione. Both combo
        ' texts must parse as integers; otherwise CInt raises and the page jumps to Salva.
        Dim SQLFT As String = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        Dim coma As New OleDb.OleDbCommand(SQLFT, objConnection)
        coma.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        coma.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim rea As OleDb.OleDbDataReader
        rea = coma.ExecuteReader
        ' The result of Read is not checked. When no invoice matches, reading Item(0) raises and
        ' control goes to Salva with nothing more drawn.
        rea.Read()
        Dim IDT As Integer

        IDT = rea.Item(0)
        rea.Close()
        Dim com As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        ' Header columns are read by position, not by name, so the table's column order matters.
        ' Columns 1 to 6 build the three address lines at x 450, columns 7 and 8 go on the
        ' document line at y 175, and column 9 is optional.
        SQL = "Select * FROM IntestazioneFatturaR Where Fattura=" & IDT
        com = New OleDb.OleDbCommand(SQL, objConnection)
        rs = com.ExecuteReader
        rs.Read()
        Dim Intestazione As String
        Intestazione = rs.Item(1).ToString
        e.Graphics.DrawString(Intestazione, Ft14b, Brushes.Black, 450, 40)
        Intestazione = "Via " & rs.Item(2).ToString & " N° " & rs.Item(3).ToString
        e.Graphics.DrawString(Intestazione, Ft14b, Brushes.Black, 450, 60)
        Intestazione = "CAP " & rs.Item(4).ToString & " - " & rs.Item(5).ToString & " - " & rs.Item(6).ToString
        e.Graphics.DrawString(Intestazione, Ft14b, Brushes.Black, 450, 80)
        Intestazione = rs.Item(7).ToString
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 505, 175)
        Intestazione = rs.Item(8).ToString
        e.Graphics.DrawString(Intestazione, Ft10, Brushes.Black, 640, 175)
        ' An empty column 9 leaves the slot at y 100 blank instead of printing the prefix on its
        ' own.
        If rs.Item(9).ToString <> "" Then
            Intestazione = "Reg. Sanità N° " & rs.Item(9).ToString
            e.Graphics.DrawString(Intestazione, Ft14b, Brushes.Black, 450, 100)
        End If

        rs.Close()
        ' The customer block at the top left comes from the form's text boxes, not from the
        ' database.
        Intestazione = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 20)
        Intestazione = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 45)
        Intestazione = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 70)
        Intestazione = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 95)

        Dim DatRif As Date
        ' The date text is converted to Date using the current culture. A day, month and year that
        ' do not form a valid date raise an error and the page ends at Salva.
        DatRif = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Intestazione = "Fattura"
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 175)
        ' Only a text of exactly one space prints the number alone. Any other text, including an
        ' empty one, is appended after a slash: 15 and "A" give "15/A".
        If ComboBox10.Text <> " " Then
            Intestazione = TextBox24.Text & "/" & ComboBox10.Text
        Else
            Intestazione = TextBox24.Text
        End If

        ' Moving left by 5 units per character of TextBox24 roughly right-aligns the number near x
        ' 210. A three-digit number starts at 195.
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)
        Intestazione = DatRif
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 280, 175)
        ' NumPagParziale is the page being printed and NumPagine is the total page count worked
        ' out beforehand, giving for example "2/3".
        Intestazione = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 375, 175)
        Intestazione = ComboBox4.Text
        e.Graphics.DrawString(Intestazione, Ft12, Brushes.Black, 40, 240)

        ' Each page covers a window of 20 rows. Pages before the last move the window forward by
        ' 20, and the last page stretches it to NumeroRighe. With 45 rows and 3 pages the windows
        ' are 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        Dim zz As Integer
        For zz = STARTC To ENDC - 1
            ' RIGHEfatte holds the count of rows drawn so far. Once row NumeroRighe - 1 is drawn
            ' it equals NumeroRighe, and any later index is skipped.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y position subtracts 500 units for each earlier page, so every page starts
                ' its rows at y 280, 25 units apart. On page 2, row 23 lands at 280 + 575 - 500 =
                ' 355.
                e.Graphics.DrawString(DataGridView1.Rows(zz).Cells(0).Value & " " & DataGridView1.Rows(zz).Cells(1).Value, Ft12, Brushes.Black, 460 - Int(DataGridView1.Rows(zz).Cells(1).Value.ToString().Length) * 5, 280 + zz * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(zz).Cells(2).Value, Ft12, Brushes.Black, 40, 280 + zz * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(zz).Cells(3).Value, Ft12, Brushes.Black, 148, 280 + zz * 25 - (NumPagParziale - 1) * 20 * 25)
                ' An amount whose text has exactly one comma is printed as it is and shifted 20 to
                ' the right; otherwise ",00" is appended. With x 580, "12" prints as "12,00" at
                ' 570 and "12,50" prints at 575.
                If UBound(Split(DataGridView1.Rows(zz).Cells(4).Value.ToString(), ",")) = 1 Then
                    pto = 20
                    resto = ""
                Else
                    pto = 0
                    resto = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(zz).Cells(4).Value & resto, Ft12, Brushes.Black, 580 - Int(DataGridView1.Rows(zz).Cells(4).Value.ToString().Length) * 5 + pto, 280 + zz * 25 - (NumPagParziale - 1) * 20 * 25)
                If UBound(Split(DataGridView1.Rows(zz).Cells(5).Value.ToString(), ",")) = 1 Then
                    pto = 20
                    resto = ""
                Else
                    pto = 0
                    resto = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(zz).Cells(5).Value & resto, Ft12, Brushes.Black, 700 - Int(DataGridView1.Rows(zz).Cells(5).Value.ToString().Length) * 5 + pto, 280 + zz * 25 - (NumPagParziale - 1) * 20 * 25)
                RIGHEfatte = zz + 1
            End If
        Next

        ' Totals are drawn only on the last page. Earlier pages set HasMorePages and leave the
        ' bottom area empty.
        If NumPagParziale >= NumPagine Then
            Dim importo20 As Double = 0
            Dim importo10 As Double = 0
            Dim importo4 As Double = 0
            Dim importo22 As Double = 0

            Dim Iva20 As Double = 0
            Dim Iva10 As Double = 0
            Dim Iva4 As Double = 0
            Dim Iva22 As Double = 0

            Dim TOTImp As Double = 0
            Dim ImpNetto20 As Double = 0
            Dim ImpNetto10 As Double = 0
            Dim ImpNetto4 As Double = 0
            Dim ImpNetto22 As Double = 0

            Dim TotCompl As Object
            Dim TotImpComp As String = ""

            Dim ii As Integer
            ' Rows are grouped by the rate text in column 6. For the matching FIVA value, column 5
            ' is added to importoXX and column 7 to ImpNettoXX. A row that matches none of the
            ' four rates counts only in the running TOTImp.
            For ii = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(ii).Cells(6).Value.ToString
                    Case FIVA1
                        importo20 = importo20 + (DataGridView1.Rows(ii).Cells(5).Value)
                        ImpNetto20 = ImpNetto20 + (DataGridView1.Rows(ii).Cells(7).Value)
                    Case FIVA2
                        importo10 = importo10 + (DataGridView1.Rows(ii).Cells(5).Value)
                        ImpNetto10 = ImpNetto10 + (DataGridView1.Rows(ii).Cells(7).Value)
                    Case FIVA3
                        importo4 = importo4 + (DataGridView1.Rows(ii).Cells(5).Value)
                        ImpNetto4 = ImpNetto4 + (DataGridView1.Rows(ii).Cells(7).Value)
                    Case FIVA4
                        importo22 = importo22 + (DataGridView1.Rows(ii).Cells(5).Value)
                        ImpNetto22 = ImpNetto22 + (DataGridView1.Rows(ii).Cells(7).Value)
                End Select
                TOTImp = TOTImp + (DataGridView1.Rows(ii).Cells(7).Value)
                ' The breakdown is drawn once, when the loop reaches row ENDC - 1. On the last
                ' page that is row NumeroRighe - 1, and every row up to it has already been
                ' summed.
                If ii = ENDC - 1 Then

                    Dim giova As String
                    ' giova keeps the text up to one digit after the comma and sets the width used
                    ' for alignment. With no comma, IndexOf gives -1 and giova keeps only the
                    ' first character. The same padding pattern repeats for every total below: one
                    ' decimal gets "0" and a shift of 10, no comma gets ",00", and two decimals
                    ' print as they are. For example, 12.5 gives "12,5", printed as "12,50" at 210
                    ' - 20 + 10 = 200, and 100 prints as "100,00" at 205.
                    giova = importo20.ToString.Substring(0, importo20.ToString.IndexOf(",") + 2)
                    If UBound(Split(importo20, ",")) = 1 Then
                        If importo20.ToString.LastIndexOf(",") = importo20.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giova.LastIndexOf(",") = giova.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If
                    ' The FIVA1 label also carries ComboBox6.Text after the rate.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Ft12, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(importo20 & resto, Ft12, Brushes.Black, 210 - Int(giova.ToString.Length) * 5 + pto, 873)
                    pto = 0
                    ' The FIVA1 line always shows zero VAT. The text "0,00" converts to 0 under a
                    ' comma culture, and ",00" is appended when drawing, so "0,00" prints at x
                    ' 295.
                    Iva20 = "0,00"
                    e.Graphics.DrawString(Iva20 & ",00", Ft12, Brushes.Black, 300 - Int(Iva20.ToString.Length) * 5 + pto, 873)

                    Dim giopr As String
                    giopr = importo10.ToString.Substring(0, importo10.ToString.IndexOf(",") + 2)
                    If UBound(Split(importo10, ",")) = 1 Then
                        If importo10.ToString.LastIndexOf(",") = importo10.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giopr.LastIndexOf(",") = giopr.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", Ft12, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(importo10 & resto, Ft12, Brushes.Black, 210 - Int(giopr.ToString.Length) * 5 + pto, 895)
                    ' VAT is the rate applied to the column 5 sum minus the column 7 sum, rounded
                    ' to cents away from zero. Sums of 110 and 10 at rate 10 give 100 / 100 * 10 =
                    ' 10, printed as "10,00".
                    Iva10 = ((importo10) - (ImpNetto10)) / 100 * FIVA2
                    Iva10 = Math.Round(Iva10, 2, MidpointRounding.AwayFromZero)
                    Dim giova2 As String
                    giova2 = Iva10.ToString.Substring(0, Iva10.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva10, ",")) = 1 Then
                        If Iva10.ToString.LastIndexOf(",") = Iva10.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giova2.LastIndexOf(",") = giova2.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If

                    e.Graphics.DrawString(Iva10 & resto, Ft12, Brushes.Black, 300 - Int(giova2.ToString.Length) * 5 + pto, 895)

                    Dim giot As String
                    giot = importo4.ToString.Substring(0, importo4.ToString.IndexOf(",") + 2)
                    If UBound(Split(importo4, ",")) = 1 Then
                        If importo4.ToString.LastIndexOf(",") = importo4.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giot.LastIndexOf(",") = giot.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Ft12, Brushes.Black, 90, 917)

                    e.Graphics.DrawString(importo4 & resto, Ft12, Brushes.Black, 210 - Int(giot.ToString.Length) * 5 + pto, 917)
                    Iva4 = ((importo4) - (ImpNetto4)) / 100 * FIVA3
                    Iva4 = Math.Round(Iva4, 2, MidpointRounding.AwayFromZero)
                    Dim giocu As String
                    giocu = Iva4.ToString.Substring(0, Iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva4, ",")) = 1 Then
                        If Iva4.ToString.LastIndexOf(",") = Iva4.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giocu.LastIndexOf(",") = giocu.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If
                    e.Graphics.DrawString(Iva4 & resto, Ft12, Brushes.Black, 300 - Int(giocu.ToString.Length) * 5 + pto, 917)

                    Dim giova3 As String
                    giova3 = importo22.ToString.Substring(0, importo22.ToString.IndexOf(",") + 2)
                    ' Splitting the shortened giova3 gives the same comma count as splitting
                    ' importo22, because the shortening keeps the comma whenever there is one.
                    If UBound(Split(giova3, ",")) = 1 Then
                        If importo22.ToString.LastIndexOf(",") = importo22.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giova3.LastIndexOf(",") = giova3.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Ft12, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(importo22 & resto, Ft12, Brushes.Black, 210 - Int(giova3.ToString.Length) * 5 + pto, 939)
                    Iva22 = ((importo22) - (ImpNetto22)) / 100 * FIVA4
                    Iva22 = Math.Round(Iva22, 2, MidpointRounding.AwayFromZero)
                    Dim giotot As String
                    giotot = Iva22.ToString.Substring(0, Iva22.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva22, ",")) = 1 Then
                        If Iva22.ToString.LastIndexOf(",") = Iva22.ToString.Length - 2 Then
                            pto = 10
                            resto = "0"
                        ElseIf giotot.LastIndexOf(",") = giotot.Length - 1 Then
                            pto = 20
                            resto = "00"
                        Else
                            resto = ""
                        End If
                    Else
                        pto = 0
                        resto = ",00"
                    End If
                    e.Graphics.DrawString(Iva22 & resto, Ft12, Brushes.Black, 300 - Int(giotot.ToString.Length) * 5 + pto, 939)

                End If
            Next

            ' TOTImp is rebuilt from the four rate groups, replacing the running sum from the
            ' loop. Rows with an unmatched rate therefore drop out of the value printed at x 250,
            ' y 807.
            TOTImp = ImpNetto20 + ImpNetto10 + ImpNetto4 + ImpNetto22
            Dim giocom As String
            giocom = TOTImp.ToString.Substring(0, TOTImp.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTImp, ",")) = 1 Then
                If TOTImp.ToString.LastIndexOf(",") = TOTImp.ToString.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf giocom.LastIndexOf(",") = giocom.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TOTImp & resto, Ft12, Brushes.Black, 250 - Int(giocom.ToString.Length) * 5 + pto, 807)

            ' TotCompl, the sum of the four column 5 groups, holds a Double inside an Object, so
            ' its ToString and comma checks behave like those of the other totals.
            TotCompl = importo20 + importo10 + importo4 + importo22
            Dim giocom2 As String
            giocom2 = TotCompl.ToString.Substring(0, TotCompl.ToString.IndexOf(",") + 2)
            If UBound(Split(TotCompl, ",")) = 1 Then
                If TotCompl.ToString.LastIndexOf(",") = TotCompl.ToString.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf giocom2.LastIndexOf(",") = giocom2.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TotCompl & resto, Ft12, Brushes.Black, 90 - Int(giocom2.ToString.Length) * 5 + pto, 807)

            Dim TotDoc As Double
            ' Multiplying by 1 forces the three extra-charge texts to numbers. An empty box counts
            ' as 0; a non-numeric box raises an error and jumps to Salva. For example, 122 - 10 +
            ' 5 + 0 + 0 = 117.
            TotDoc = TotCompl - TOTImp + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            Dim giobmc As String
            giobmc = TotDoc.ToString.Substring(0, TotDoc.ToString.IndexOf(",") + 2)
            If UBound(Split(TotDoc, ",")) = 1 Then
                If TotDoc.ToString.LastIndexOf(",") = TotDoc.ToString.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf giobmc.LastIndexOf(",") = giobmc.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            ' This total is aligned by its full text length rather than by the shortened copy. For
            ' example, "117,5" padded to "117,50" starts at 700 - 25 + 10 = 685.
            e.Graphics.DrawString(TotDoc & resto, Ft12, Brushes.Black, 700 - Int(TotDoc.ToString.Length) * 5 + pto, 807)

            Dim TOTDocIva As Double
            ' The VAT total adds the four rounded rate amounts, so it matches the sum of the
            ' printed VAT lines. The FIVA1 part is always 0.
            TOTDocIva = Iva20 + Iva10 + Iva4 + Iva22
            Dim giocempl As String
            giocempl = TOTDocIva.ToString.Substring(0, TOTDocIva.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTDocIva, ",")) = 1 Then
                If TOTDocIva.ToString.LastIndexOf(",") = TOTDocIva.ToString.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf giocempl.LastIndexOf(",") = giocempl.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TOTDocIva & resto, Ft12, Brushes.Black, 595 - Int(giocempl.ToString.Length) * 5 + pto, 840)

            Dim ImpBol As Object
            ' ImpBol is the value in column 1, row 0 of DataGridView3, printed with the
            ' single-comma rule used for item amounts. An empty grid raises an error here and ends
            ' the page at Salva.
            ImpBol = DataGridView3.Item(1, 0).Value

            If UBound(Split(ImpBol, ",")) = 1 Then
                pto = 20
                resto = ""
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(ImpBol & resto, Ft12, Brushes.Black, 700 - Int(ImpBol.ToString.Length) * 5 + pto, 840)


            ' The three extra-charge boxes print as typed, with the same padding used for totals.
            ' They are placed at fixed left edges, x 100, 250 and 430, so their text is not
            ' right-aligned.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & resto, Ft12, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & resto, Ft12, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    pto = 10
                    resto = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    pto = 20
                    resto = "00"
                Else
                    resto = ""
                End If
            Else
                pto = 0
                resto = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & resto, Ft12, Brushes.Black, 430, 840)
            ' Finishing the last page resets the shared paging state. NumPagine rounds rows / 20
            ' upward: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, and an empty grid
            ' gives 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' More pages follow. The next call uses ENDC as its start, so the row windows join
            ' without gaps.
            e.HasMorePages = True


            NumPagParziale = NumPagParziale + 1
        End If
        ' On normal completion the connection is closed here. After an error it is closed at Salva.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Normal completion also falls through to this label with Err.Number at 0, so only the font
' disposal runs.
Salva:

        If Err.Number <> 0 Then
            ' Readers left open by an interrupted step are closed first, then the connection, so
            ' the next page or print job finds the connection closed and reopens it at the top.
            If rea IsNot Nothing AndAlso Not rea.IsClosed Then rea.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error appends one line to Error.log in the startup folder. The date and time
            ' are built from separate numbers without zero padding, so day 5 of month 3 reads
            ' "5/3".
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Ft10.Dispose() : Ft12.Dispose() : Ft14b.Dispose() : Ft12b.Dispose() : Ft20.Dispose() : Ft7b.Dispose()
    End Sub

End Class
