' Draws one page of a transport document each time PrintDocument1 raises PrintPage, and blocks
' typing in two combo boxes. A page shows a background image, a company header from the first row
' of the DatiDDT table, recipient and transport data from the form's controls, and up to 20 detail
' rows from DataGridView1. The last page adds a VAT summary and document totals. Paging is driven
' by the form fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte, which
' must be set before printing starts. They are reset after the last page or after an error, so the
' next print run starts at page 1.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch to the Handler label, errors are ignored, so a failed connection open
        ' or a missing background image does not stop the page from printing.
        On Error Resume Next

        ' The connection is opened here only if it is closed, and it is closed again before the
        ' method returns on both the normal path and the error path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim cmd As New OleDbCommand
        cmd.Connection = objConnection


        Dim indexdecimali As Integer = 0

        Dim decimali As String
        Dim font2 As New Font("Arial", 8)
        Dim fontTesto As New Font("Arial", 10)
        Dim fontGrass As New Font("Arial", 11, FontStyle.Bold)
        Dim fontGrassPagoPA As New Font("Arial", 10)

        Dim fontIntestazione As New Font("Arial", 16, FontStyle.Bold)
        Dim fontPiccolo As New Font("Arial", 7, FontStyle.Bold)

        ' The image from ArcImg's PictureBox1 is stretched to 800 by 1200 units as the page
        ' background; everything else is drawn on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on any error jumps to Handler, which resets the paging fields, logs the error
        ' and still runs the cleanup.
        On Error GoTo Handler

        Dim DDT As OleDbDataReader
        Dim query As String = "Select * FROM DatiDDT"
        Dim cmdVeri As New OleDbCommand(query, objConnection)
        DDT = cmdVeri.ExecuteReader
        ' Only the first row of DatiDDT is read; its columns 1 to 10 hold the header lines and, in
        ' column 10, the logo file path.
        DDT.Read()

        Dim xalpath As String = CStr(DDT.Item(10))

        ' If the logo file exists, the header is drawn in a small bold font below the 200 by 100
        ' logo (y 111 to 151). Otherwise it is drawn in a larger bold font from the top (y 20 to
        ' 120, 25 units apart).
        If System.IO.File.Exists(xalpath) = True Then

            Dim logo As Image = Image.FromFile(xalpath)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100) ' logo
            ' The image is disposed right after drawing so the logo file is not kept locked
            ' between pages.
            logo.Dispose()
            Dim intestazione As String = DDT.Item(1).ToString()
            e.Graphics.DrawString(intestazione, fontPiccolo, Brushes.Black, 40, 111)
            intestazione = DDT.Item(2).ToString() + "   N° " + DDT.Item(3).ToString()
            e.Graphics.DrawString(intestazione, fontPiccolo, Brushes.Black, 40, 121)
            intestazione = "CAP " + DDT.Item(4).ToString() + " - " + DDT.Item(5).ToString() + " - " + DDT.Item(6).ToString
            e.Graphics.DrawString(intestazione, fontPiccolo, Brushes.Black, 40, 131)
            intestazione = "Piva " + DDT.Item(7).ToString() + " - CF " + DDT.Item(8).ToString()
            e.Graphics.DrawString(intestazione, fontPiccolo, Brushes.Black, 40, 141)
            intestazione = "Reg. Sanità N° " + DDT.Item(9).ToString()
            e.Graphics.DrawString(intestazione, fontPiccolo, Brushes.Black, 40, 151)
        Else

            Dim intestazione As String = DDT.Item(1).ToString()
            e.Graphics.DrawString(intestazione, fontGrass, Brushes.Black, 40, 20)
            intestazione = DDT.Item(2).ToString() + "   N° " + DDT.Item(3).ToString()
            e.Graphics.DrawString(intestazione, fontGrass, Brushes.Black, 40, 45)
            intestazione = "CAP " + DDT.Item(4).ToString() + " - " + DDT.Item(5).ToString() + " - " + DDT.Item(6).ToString
            e.Graphics.DrawString(intestazione, fontGrass, Brushes.Black, 40, 70)
            intestazione = "Piva " + DDT.Item(7).ToString() + " - CF " + DDT.Item(8).ToString()
            e.Graphics.DrawString(intestazione, fontGrass, Brushes.Black, 40, 95)
            intestazione = "Reg. Sanità N° " + DDT.Item(9).ToString()
            e.Graphics.DrawString(intestazione, fontGrass, Brushes.Black, 40, 120)

        End If

        DDT.Close()


        Dim destinatario As String = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(destinatario, fontTesto, Brushes.Black, 450, 40)
        destinatario = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(destinatario, fontTesto, Brushes.Black, 450, 60)
        destinatario = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(destinatario, fontTesto, Brushes.Black, 450, 80)

        'codice cliente Azienda


        Dim Num1 As String


        Num1 = TextBox8.Text
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 505, 175)
        Num1 = TextBox9.Text
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 640, 175)


        Num1 = "DDT"
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 40, 175)

        Num1 = TextBox1.Text + " " + ComboBox7.Text
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 210, 175)
        Num1 = TextBox2.Text
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 280, 175)

        ' Prints the page counter, for example 2/3 on the second of three pages.
        Num1 = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 375, 175)


        Num1 = "Motivo del DDT : " + TextBox23.Text
        e.Graphics.DrawString(Num1, fontTesto, Brushes.Black, 280, 235)

        Num1 = "Vettore : " + TextBox26.Text
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 40, 205)
        Num1 = "Porto : " + TextBox25.Text
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 280, 205)
        Num1 = "Destinazione : " + TextBox24.Text
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 505, 205)


        ' The date is built from day, month and year without zero padding, so day 5 of month 3
        ' prints as 5/3 followed by the year.
        Num1 = "Inizio Trasporto : " + DateTimePicker1.Value.Date.Day.ToString() + "/" + DateTimePicker1.Value.Date.Month.ToString() + "/" + DateTimePicker1.Value.Date.Year.ToString()
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 40, 240)

        'completamento intestazione : footer
        Num1 = "Timbro e Firma"
        e.Graphics.DrawString(Num1, font2, Brushes.Black, 390, 860)


        ' The row range for this page is chosen here. The last page runs from the previous ENDC up
        ' to NumeroRighe; any other page takes the next 20 rows. For example, with 45 rows, page 1
        ' covers 0 to 19, page 2 covers 20 to 39, and page 3 covers 40 to 44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            '----------
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        'righe di dettaglio
        For H = STARTC To ENDC - 1

            ' Equivalent to RIGHEfatte < NumeroRighe. Rows are drawn only while not every row has
            ' been printed; RIGHEfatte advances to H + 1 after each drawn row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                '-----------------
                e.Graphics.DrawString(DataGridView1.Rows(H).Cells(0).Value & " " & DataGridView1.Rows(H).Cells(1).Value, fontTesto, Brushes.Black, 460 - Int(DataGridView1.Rows(H).Cells(1).Value.ToString.Length) * 5, 280 + H * 25 - (NumPagParziale - 1) * 20 * 25) ' descrizione del prodotto
                'qta
                e.Graphics.DrawString(DataGridView1.Rows(H).Cells(2).Value, fontTesto, Brushes.Black, 40, 280 + H * 25 - (NumPagParziale - 1) * 20 * 25)
                'qta n di pezzi 
                e.Graphics.DrawString(DataGridView1.Rows(H).Cells(3).Value, fontTesto, Brushes.Black, 148, 280 + H * 25 - (NumPagParziale - 1) * 20 * 25)


                ' A value with exactly one comma already has decimals, so it is printed as is and
                ' shifted right 20 units. Otherwise ",00" is appended. For example, "12" prints as
                ' "12,00" at x 580 - 10 = 570. This relies on the current culture writing a comma
                ' as the decimal separator.
                If UBound(Split(DataGridView1.Rows(H).Cells(4).Value.ToString(), ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                ' prezzo unitario
                e.Graphics.DrawString(DataGridView1.Rows(H).Cells(4).Value & decimali, fontTesto, Brushes.Black, 580 - Int(DataGridView1.Rows(H).Cells(4).Value.ToString.Length) * 5 + indexdecimali, 280 + H * 25 - (NumPagParziale - 1) * 20 * 25)
                If UBound(Split(DataGridView1.Rows(H).Cells(5).Value.ToString(), ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                ' prezzo totale
                e.Graphics.DrawString(DataGridView1.Rows(H).Cells(5).Value & decimali, fontTesto, Brushes.Black, 700 - Int(DataGridView1.Rows(H).Cells(5).Value.ToString.Length) * 5 + indexdecimali, 280 + H * 25 - (NumPagParziale - 1) * 20 * 25)


                '---------------
                RIGHEfatte = H + 1
            End If
        Next

        If NumPagParziale >= NumPagine Then

            '   tabella dell'iva : dati + footer

            Dim Num30a As Double = 0
            Dim Num30b As Double = 0
            Dim Num30c As Double = 0
            Dim Num30d As Double = 0
            Dim Num30 As Double = 0


            Dim Num42b As Double = 0
            Dim Num42c As Double = 0
            Dim Num42d As Double = 0


            Dim Num202 As Double = 0
            Dim iiiva04 As Double = 0
            Dim iiiva10 As Double = 0
            Dim iiiva20 As Double = 0
            Dim iiivaTot As Double = 0


            Dim totsconto As String = ""

            Dim totriga As String = ""
            Dim totDoc As String = ""
            Dim ttotdoc As String = ""
            Dim totIVAperc As String

            Dim percuoso As String = ""
            ' Every grid row is accumulated by the VAT code in cell 6: the row total from cell 5
            ' goes to Num30a to Num30d, and the VAT amount from cell 7 goes to a matching bucket.
            ' Codes "0" and "Esente" share the same bucket.
            For i = 0 To DataGridView1.RowCount - 1


                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString


                    Case "0"


                        Num30a = Num30a + DataGridView1.Rows(i).Cells(5).Value
                        iiiva04 = iiiva04 + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                    Case "Esente"

                        Num30a = Num30a + DataGridView1.Rows(i).Cells(5).Value
                        iiiva04 = iiiva04 + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                    Case "4"


                        Num30b = Num30b + DataGridView1.Rows(i).Cells(5).Value
                        Num202 = Num202 + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                    Case "10"

                        Num30c = Num30c + DataGridView1.Rows(i).Cells(5).Value
                        iiiva10 = iiiva10 + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                    Case "20"

                        Num30d = Num30d + DataGridView1.Rows(i).Cells(5).Value
                        iiiva20 = iiiva20 + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                End Select

                iiivaTot = iiivaTot + DataGridView1.Rows(i).Cells(7).Value 'tot iva

                ' The VAT table is drawn once, on the iteration where i equals ENDC - 1. On the
                ' last page ENDC equals NumeroRighe, so when that matches RowCount, every row has
                ' already been summed.
                If i = ENDC - 1 Then

                    ' Only the length of this truncated string is used, to shift the amount left.
                    ' For example, "123,45" becomes "123,4" (5 characters), so x = 210 - 25 + 20 =
                    ' 205.
                    totriga = Num30a.ToString.Substring(0, Num30a.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num30a, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                    e.Graphics.DrawString("Esente " & ComboBox6.Text, fontTesto, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Num30a & decimali, fontTesto, Brushes.Black, 210 - Int(totriga.ToString.Length) * 5 + indexdecimali, 873)
                    indexdecimali = 0
                    Num30 = "0,00"
                    e.Graphics.DrawString(Num30 & ",00", fontTesto, Brushes.Black, 300 - Int(Num30.ToString.Length) * 5 + indexdecimali, 873)

                    totriga = Num30b.ToString.Substring(0, Num30b.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num30b, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                    e.Graphics.DrawString("4%", fontTesto, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Num30b & decimali, fontTesto, Brushes.Black, 210 - Int(totriga.ToString.Length) * 5 + indexdecimali, 895)

                    ' The 4% tax is computed on the bucket total minus its VAT amount and rounded
                    ' to two decimals. For example, Num30b = 104 and Num202 = 4 give 100 / 100 * 4
                    ' = 4.
                    Num42b = (Num30b - Num202) / 100 * 4
                    Num42b = Math.Round(Num42b, 2, MidpointRounding.AwayFromZero)

                    percuoso = Num42b.ToString.Substring(0, Num42b.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num42b, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"

                    e.Graphics.DrawString(Num42b & decimali, fontTesto, Brushes.Black, 300 - Int(percuoso.ToString.Length) * 5 + indexdecimali, 895)

                    totriga = Num30c.ToString.Substring(0, Num30c.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num30c, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                    e.Graphics.DrawString("10%", fontTesto, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Num30c & decimali, fontTesto, Brushes.Black, 210 - Int(totriga.ToString.Length) * 5 + indexdecimali, 917)

                    Num42c = (Num30c - iiiva10) / 100 * 10
                    Num42c = Math.Round(Num42c, 2, MidpointRounding.AwayFromZero)
                    percuoso = Num42c.ToString.Substring(0, Num42c.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num42c, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"

                    e.Graphics.DrawString(Num42c & decimali, fontTesto, Brushes.Black, 300 - Int(percuoso.ToString.Length) * 5 + indexdecimali, 917)

                    totriga = Num30d.ToString.Substring(0, Num30d.ToString.IndexOf(",") + 2)
                    If UBound(Split(totriga, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
                    e.Graphics.DrawString("20%", fontTesto, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Num30d & decimali, fontTesto, Brushes.Black, 210 - Int(totriga.ToString.Length) * 5 + indexdecimali, 939)

                    Num42d = (Num30d - iiiva20) / 100 * 20
                    Num42d = Math.Round(Num42d, 2, MidpointRounding.AwayFromZero)
                    percuoso = Num42d.ToString.Substring(0, Num42d.ToString.IndexOf(",") + 2)
                    If UBound(Split(Num42d, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"

                    e.Graphics.DrawString(Num42d & decimali, fontTesto, Brushes.Black, 300 - Int(percuoso.ToString.Length) * 5 + indexdecimali, 939)

                End If

            Next
            '--------------------------------------------------
            iiivaTot = iiiva04 + Num202 + iiiva10 + iiiva20


            totsconto = iiivaTot.ToString.Substring(0, iiivaTot.ToString.IndexOf(",") + 2)


            If UBound(Split(iiivaTot, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(iiivaTot & decimali, fontTesto, Brushes.Black, 250 - Int(totsconto.ToString.Length) * 5 + indexdecimali, 807)

            Dim Num32 As Object = Num30a + Num30b + Num30c + Num30d


            totDoc = Num32.ToString.Substring(0, Num32.ToString.IndexOf(",") + 2)

            If UBound(Split(Num32, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(Num32 & decimali, fontTesto, Brushes.Black, 90 - Int(totDoc.ToString.Length) * 5 + indexdecimali, 807)

            ' Multiplying each text box by 1 converts its text to a number. The result is the
            ' grand total minus VAT plus the three text box amounts. For example, 122 - 22 + 5 + 0
            ' + 0 = 105.
            Dim Num160 As Double = Num32 - iiivaTot + TextBox15.Text * 1 + TextBox16.Text * 1 + TextBox17.Text * 1


            ttotdoc = Num160.ToString.Substring(0, ttotdoc.ToString.IndexOf(",") + 2)
            If UBound(Split(Num160, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(Num160 & decimali, fontTesto, Brushes.Black, 700 - Int(Num160.ToString.Length) * 5 + indexdecimali, 807)


            ' Adds the computed taxes of the 4, 10 and 20 brackets to Num30, which was set to zero
            ' above.
            Dim Num16 As Double = Num30 + Num42b + Num42c + Num42d


            totIVAperc = Num16.ToString.Substring(0, Num16.ToString.IndexOf(",") + 2)
            If UBound(Split(Num16, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(Num16 & decimali, fontTesto, Brushes.Black, 595 - Int(totIVAperc.ToString.Length) * 5 + indexdecimali, 840)

            ' ammontare pagato Euro
            Dim ammImpo As Object = Num160 + Num16
            ' The printed amount is the value in column 1, row 0 of DataGridView3; the sum on the
            ' previous line is replaced by it.
            ammImpo = DataGridView3(1, 0).Value

            If UBound(Split(ammImpo, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(ammImpo & decimali, fontTesto, Brushes.Black, 700 - Int(ammImpo.ToString.Length) * 5 + indexdecimali, 840)

            If UBound(Split(TextBox15.Text, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(TextBox15.Text & decimali, fontTesto, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(TextBox16.Text & decimali, fontTesto, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then indexdecimali = 20 : decimali = "" Else : indexdecimali = 0 : decimali = ",00"
            e.Graphics.DrawString(TextBox17.Text & decimali, fontTesto, Brushes.Black, 430, 840)

            '   --------------------------------


            '-------------------------------------

            e.HasMorePages = False


            ' After the last page, the paging fields return to their starting state. The page
            ' count rounds up by 20 rows: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2,
            ' and 0 rows give 0.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0

        Else

            ' Setting HasMorePages makes the print run raise PrintPage again, and the incremented
            ' page number selects the next block of 20 rows.
            e.HasMorePages = True
            NumPagParziale += 1


        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Normal execution also falls through to this label. The Err.Number check separates an error from
' a finished page, and the cleanup below runs in both cases.
Handler:


        ' On error, the paging fields are reset, a message is shown, and a line with the time,
        ' error number, line and description is appended to Error.log in the application folder.
        If Err.Number <> 0 Then

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitori del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log",
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
        ' The reader may still be open if an error happened before it was closed above, so it is
        ' closed here when needed. The fonts created at the start are then disposed.
        If DDT IsNot Nothing AndAlso Not DDT.IsClosed Then DDT.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        font2.Dispose()
        fontTesto.Dispose()
        fontGrass.Dispose()
        fontGrassPagoPA.Dispose()
        fontIntestazione.Dispose()
        fontPiccolo.Dispose()

    End Sub

    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every key press as handled stops typed input, so ComboBox3 can only be changed
        ' by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Same as for ComboBox3: typing is blocked and only list selection changes ComboBox2.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub
End Class
