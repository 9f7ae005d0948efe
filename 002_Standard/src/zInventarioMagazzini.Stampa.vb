' Prints one page of the inventory list held in DataGridView1, and is called again by the print
' system for each following page. An optional company header comes from DatiFatture, and the
' labels for six optional fields come from the Table04 row with ID 1. Every grid row is drawn as
' three text lines followed by a separator rule. The rows for each page come from the form-level
' counters STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte and SRighe; on the
' last page the code draws the totals and resets those counters for the next print run.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Any runtime error jumps to PROC_ERR and skips the rest of the page, including the
        ' HasMorePages setting.
        On Error GoTo PROC_ERR
        Dim objCmdX As New MySql.Data.MySqlClient.MySqlCommand
        ' The shared connection is opened if needed and left open, because several readers below
        ' reuse it one after another.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmdX.Connection = objConnection
        Dim SQLX As String
        Dim I As Integer
        Dim X As Object
        Dim Y As Integer = 0
        Dim A7 As String
        Dim Font5 As New Font("Arial", 8)
        Dim Font5b As New Font("Arial", 9, FontStyle.Bold)
        Dim Font6 As New Font("Arial", 8)
        Dim Font7 As New Font("Arial", 10, FontStyle.Bold)

        'recupero campi su DB Table04

        Dim H As Object
        Dim H1 As Object
        Dim H2 As Object
        Dim H3 As Object
        Dim H4 As Object
        Dim H4D As Object
        Dim H5 As Object
        Dim H6 As Object
        Dim H7 As Object
        Dim H8 As Object
        Dim H9 As Object
        Dim H9D As Object
        Dim H10 As Object
        Dim H11 As Object
        Dim H12 As Object
        Dim H13 As Object
        Dim H14 As Object
        Dim H15 As Object
        ' RIGA is the vertical pitch of one text line in page units, and each grid row takes three
        ' of them.
        Dim RIGA As Object = 18
        ' The row count is read before the header row so that an empty DatiFatture table shows a
        ' warning instead of failing on an empty reader.
        If CheckBox1.Checked = True Then
            Dim R As String
            R = ("Select count(*) FROM DatiFatture WHERE 1")
            Dim mioSQL As New MySql.Data.MySqlClient.MySqlCommand(R, objConnection)
            Dim myReader As MySql.Data.MySqlClient.MySqlDataReader
            myReader = mioSQL.ExecuteReader
            myReader.Read()
            Dim contaRecord As Object
            contaRecord = myReader.Item(0)
            myReader.Close()
            If contaRecord > 0 Then

                Dim Data As Date
                ' The date is rebuilt from its day, month and year parts, so only the date is
                ' printed and no time component.
                Data = CDate(DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year)

                R = ("Select * FROM DatiFatture WHERE 1")
                Dim mioSQL1 As New MySql.Data.MySqlClient.MySqlCommand(R, objConnection)
                Dim myReader1 As MySql.Data.MySqlClient.MySqlDataReader
                myReader1 = mioSQL1.ExecuteReader
                myReader1.Read()

                Dim AZIENDA As String
                ' Only the first DatiFatture row is used: column 1 holds the name, and columns 2
                ' to 5 and 7 make up the address line.
                AZIENDA = myReader1.Item(1).ToString
                e.Graphics.DrawString(AZIENDA, Font7, Brushes.Black, 40, 25)
                e.Graphics.DrawString("Data " & Data, Font7, Brushes.Black, 600, 25)
                AZIENDA = "Via " & myReader1.Item(2).ToString & " N° " & myReader1.Item(3).ToString & " , " & myReader1.Item(5).ToString & " - " & myReader1.Item(4).ToString & "   P.iva: " & myReader1.Item(7).ToString
                e.Graphics.DrawString(AZIENDA, Font7, Brushes.Black, 40, 50)
                myReader1.Close()
            Else
                ' SAllert makes the warning appear once instead of on every page, because this
                ' method runs once per page.
                If SAllert = 0 Then
                    MsgBox("Impossibile Stampare l'intestazione." & Chr(13) & "I dati non sono ancora stati inseriti!", MsgBoxStyle.Exclamation)
                    SAllert = 1
                End If
            End If
        End If
        Dim PAG As String
        ' The page counter is drawn near the bottom right, for example "2/3".
        PAG = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(PAG, Font5, Brushes.Black, 700, 1125)

        ' This page prints grid rows STARTC to ENDC-1: with SRighe=20 and 45 rows over 3 pages, it
        ' prints 0–19, then 20–39, then 40–44 because the last page stops at NumeroRighe.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + SRighe
        End If
        ' X resets on each page and grows by 2 per printed row, so H = I + X gives each row three
        ' line slots.
        H = 0
        X = 0
        ' Only indices 1 to 6 of rifDatiX are used; a blank column or a missing row falls back to
        ' "Dato 01" to "Dato 06".
        SQLX = ("SELECT count(*) FROM Table04 WHERE ID=" & 1 & "")
        Dim myCommandX As New MySql.Data.MySqlClient.MySqlCommand(SQLX, objConnection)
        Dim myReaderX As MySql.Data.MySqlClient.MySqlDataReader
        myReaderX = myCommandX.ExecuteReader()
        myReaderX.Read()
        Dim rowTB04 As Integer
        rowTB04 = myReaderX.Item(0)
        myReaderX.Close()
        Dim rifDatiX(7) As String
        If rowTB04 > 0 Then
            SQLX = ("SELECT * FROM Table04 WHERE ID=" & 1 & "")
            Dim myCommandY As New MySql.Data.MySqlClient.MySqlCommand(SQLX, objConnection)
            Dim myReaderY As MySql.Data.MySqlClient.MySqlDataReader
            myReaderY = myCommandY.ExecuteReader()
            myReaderY.Read()
            rifDatiX(1) = myReaderY.Item(2).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(1) = "" Then rifDatiX(1) = "Dato 01"
            rifDatiX(2) = myReaderY.Item(3).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(2) = "" Then rifDatiX(2) = "Dato 02"
            rifDatiX(3) = myReaderY.Item(4).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(3) = "" Then rifDatiX(3) = "Dato 03"
            rifDatiX(4) = myReaderY.Item(5).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(4) = "" Then rifDatiX(4) = "Dato 04"
            rifDatiX(5) = myReaderY.Item(6).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(5) = "" Then rifDatiX(5) = "Dato 05"
            rifDatiX(6) = myReaderY.Item(7).ToString.TrimStart(" ").TrimEnd(" ")
            If rifDatiX(6) = "" Then rifDatiX(6) = "Dato 06"

            myReaderY.Close()
        Else
            rifDatiX(1) = "Dato 01"
            rifDatiX(2) = "Dato 02"
            rifDatiX(3) = "Dato 03"
            rifDatiX(4) = "Dato 04"
            rifDatiX(5) = "Dato 05"
            rifDatiX(6) = "Dato 06"
        End If


        For I = STARTC To ENDC - 1
            ' This guard stops rows from being printed again once RIGHEfatte has reached
            ' NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Each piece H1 to H14 is empty when its checkbox is off; otherwise it starts with
                ' spaces, so the pieces can be joined directly.
                H1 = "Q.tà: " & DataGridView1.Rows(I).Cells(1).Value
                If CheckBox4.Checked Then
                    H2 = "  COD BAR: " & DataGridView1.Rows(I).Cells(2).Value
                Else
                    H2 = ""
                End If
                H3 = " Des: " & DataGridView1.Rows(I).Cells(4).Value
                If CheckBox2.Checked = True Then
                    H4 = "  Prezzo A.: € " & DataGridView1.Rows(I).Cells(5).Value
                    ' Pads the price to two decimals with a comma separator: "…12,5" has its comma
                    ' at Length-2, so "0" is added; "…12," gets "00"; "…12" has no comma, so ",00"
                    ' is added; "…12,50" is left as it is.
                    H4D = H4.ToString.Substring(0, Math.Min(H4.ToString.Length, H4.ToString.IndexOf(",") + 3))
                    If UBound(Split(H4, ",")) = 1 Then
                        If H4.ToString.LastIndexOf(",") = H4.ToString.Length - 2 Then Y = 10 : A7 = ("0") Else If H4D.LastIndexOf(",") = H4D.Length - 1 Then Y = 20 : A7 = ("00") Else A7 = ""
                    Else
                        Y = 0
                        A7 = (",00")
                    End If
                    H4 &= A7
                Else
                    H4 = ""
                End If

                If CheckBox5.Checked = True Then
                    H8 = "  Cod.Int: " & DataGridView1.Rows(I).Cells(3).Value
                Else
                    H8 = ""
                End If
                If CheckBox9.Checked = True Then
                    H5 = "  " & rifDatiX(1) & ": " & DataGridView1.Rows(I).Cells(6).Value
                    ' Cell 13 holds a category: LAC and LENTE replace the Table04 label with a
                    ' fixed label, SOLUZIONE hides the field, and any other value keeps the
                    ' generic label.
                    Select Case DataGridView1.Rows(I).Cells(13).Value
                        Case "LAC"
                            H5 = "  Materiale: " & DataGridView1.Rows(I).Cells(6).Value
                        Case "LENTE"
                            H5 = "  Trattamento: " & DataGridView1.Rows(I).Cells(6).Value
                        Case "SOLUZIONE"
                            H5 = ""
                    End Select

                Else
                    H5 = ""
                End If

                If CheckBox10.Checked = True Then
                    H6 = "  " & rifDatiX(2) & ": " & DataGridView1.Rows(I).Cells(7).Value
                    Select Case DataGridView1.Rows(I).Cells(13).Value
                        Case "LAC"
                            H6 = "  R.Base: " & DataGridView1.Rows(I).Cells(7).Value
                        Case "LENTE"
                            H6 = "  Cilindro: " & DataGridView1.Rows(I).Cells(7).Value
                        Case "SOLUZIONE"
                            H6 = ""
                    End Select
                Else
                    H6 = ""
                End If
                If CheckBox11.Checked = True Then
                    H7 = "  " & rifDatiX(3) & ": " & DataGridView1.Rows(I).Cells(8).Value
                Else
                    H7 = ""
                End If
                ' CheckBox7 also turns on the Fornitore piece below, so external code and supplier
                ' always appear together.
                If CheckBox7.Checked = True Then
                    H13 = "  Cod.Est: " & DataGridView1.Rows(I).Cells(9).Value
                Else
                    H13 = ""
                End If

                If CheckBox3.Checked = True Then
                    H9 = "  PrezzoV: € " & DataGridView1.Rows(I).Cells(10).Value
                    H9D = H9.ToString.Substring(0, Math.Min(H9.ToString.Length, H9.ToString.IndexOf(",") + 3))
                    If UBound(Split(CType(H9, String), ",")) = 1 Then
                        If H9.ToString.LastIndexOf(",") = H9.ToString.Length - 2 Then Y = 10 : A7 = ("0") Else If H9D.LastIndexOf(",") = H9D.Length - 1 Then Y = 20 : A7 = ("00") Else A7 = ""
                    Else
                        Y = 0
                        A7 = (",00")
                    End If
                    H9 &= A7
                Else
                    H9 = ""
                End If
                If CheckBox12.Checked = True Then
                    H10 = "  " & rifDatiX(4) & ": " & DataGridView1.Rows(I).Cells(11).Value
                    ' Same category switch as above, here for the cell 11 field.
                    Select Case DataGridView1.Rows(I).Cells(13).Value
                        Case "LAC"
                            H10 = "  Diametro: " & DataGridView1.Rows(I).Cells(11).Value
                        Case "LENTE"
                            H10 = "  Diametri: " & DataGridView1.Rows(I).Cells(11).Value
                        Case "SOLUZIONE"
                            H10 = ""
                    End Select
                Else
                    H10 = ""
                End If
                If CheckBox13.Checked = True Then
                    H11 = "  " & rifDatiX(5) & ": " & DataGridView1.Rows(I).Cells(12).Value
                Else
                    H11 = ""
                End If
                If CheckBox14.Checked = True Then
                    H12 = "  " & rifDatiX(6) & ": " & DataGridView1.Rows(I).Cells(13).Value
                Else
                    H12 = ""
                End If
                If CheckBox6.Checked = True Then
                    H15 = ""
                Else
                    H15 = ""
                End If
                ' Supplier name comes from cell 15 and is controlled by CheckBox7, the same box as
                ' Cod.Est.
                If CheckBox7.Checked = True Then
                    H14 = "   Fornitore: " & DataGridView1.Rows(I).Cells(15).Value
                Else
                    H14 = ""
                End If

                H = (I + X)

                ' ripeti adds two spaces per digit of RIGHEfatte plus one more pair, for example 6
                ' spaces at row 12, so lines two and three sit under the text after "12) ".
                Dim ripeti As String = ""
                Dim valoreTotaleArray As String
                ' Row value is quantity (cell 1) times purchase price (cell 5). The text is padded
                ' like the prices, which assumes a comma decimal separator, and it reads "NON
                ' NOTO!" when either cell is empty.
                If DataGridView1.Rows(I).Cells(1).Value.ToString <> "" And DataGridView1.Rows(I).Cells(5).Value.ToString <> "" Then
                    Dim valoreTotale As Double
                    Dim valoreTotaleD As Object
                    valoreTotale = DataGridView1.Rows(I).Cells(1).Value * DataGridView1.Rows(I).Cells(5).Value * 1
                    valoreTotaleArray = "  Valore Tot: € " + valoreTotale.ToString
                    valoreTotaleD = valoreTotaleArray.ToString.Substring(0, Math.Min(valoreTotaleArray.ToString.Length, valoreTotaleArray.ToString.IndexOf(",") + 3))
                    If UBound(Split(valoreTotaleArray, ",")) = 1 Then
                        If valoreTotaleArray.ToString.LastIndexOf(",") = valoreTotaleArray.ToString.Length - 2 Then Y = 10 : A7 = ("0") Else If valoreTotaleD.LastIndexOf(",") = valoreTotaleD.Length - 1 Then Y = 20 : A7 = ("00") Else A7 = ""
                    Else
                        Y = 0
                        A7 = (",00")
                    End If
                    valoreTotaleArray = "  Valore Tot: € " + valoreTotale.ToString + A7
                Else
                    valoreTotaleArray = "  Valore Tot: NON NOTO!"
                End If

                ' The y offset subtracts the rows of earlier pages. On page 2 with SRighe=20, row
                ' 20 gets H=20 and y = 100 + 360 - 360 = 100, and row 21 gets H=23 and y = 154.
                e.Graphics.DrawString((RIGHEfatte + 1) & ") " & H1 & H8 & H3 & valoreTotaleArray, Font5, Brushes.Black, 40, ((100 + (H * RIGA)) - ((NumPagParziale - 1) * SRighe * RIGA)))
                Dim rc As Integer
                For rc = 0 To RIGHEfatte.ToString.Length Step 1
                    ripeti += "  "
                Next

                ' Second line: barcode, supplier, external code and both prices.
                e.Graphics.DrawString(ripeti & H2 & H14 & H13 & H4 & H9, Font5, Brushes.Black, 40, ((100 + ((H + 1) * RIGA)) - ((NumPagParziale - 1) * SRighe * RIGA)))
                ' Third line: the six configurable fields. The rule below it is drawn 13 units
                ' under this line's top.
                e.Graphics.DrawString(ripeti & H15 & H5 & H6 & H7 & H10 & H11 & H12, Font5, Brushes.Black, 40, ((100 + ((H + 2) * RIGA)) - ((NumPagParziale - 1) * SRighe * RIGA)))
                e.Graphics.DrawLine(Pens.Black, 30, (100 + ((H + 2) * RIGA + 13)) - ((NumPagParziale - 1) * SRighe * RIGA), 720, (100 + ((H + 2) * RIGA + 13)) - ((NumPagParziale - 1) * SRighe * RIGA))
                ' Skipping two extra slots puts the next row three lines lower.
                X = X + 2
                ' RIGHEfatte is the 1-based number printed before the next row and the limit
                ' checked by the guard above.
                RIGHEfatte = I + 1
            End If
        Next

        ' The totals cover every grid row, not only this page's rows, and are drawn only once, on
        ' the last page.
        If NumPagParziale = NumPagine Then
            Dim totValore As Double = 0
            Dim valoreArticolo As Double = 0
            Dim mancaValore As Integer = 0
            Dim elencoMancanti As String = ("")
            Dim contaArticoli As Integer = 0
            For indice = 0 To DataGridView1.Rows.Count - 1
                ' An empty quantity or price cell leaves valoreRiga empty, so the row is counted
                ' as missing a value.
                Dim valoreRiga As String = ""
                ' The product is stored as text and parsed back, so an empty quantity or price
                ' leaves the text blank; TryParse then fails and the row is counted as missing.
                If DataGridView1.Rows(indice).Cells(1).Value.ToString <> "" And DataGridView1.Rows(indice).Cells(5).Value.ToString <> "" Then valoreRiga = (CDbl(DataGridView1.Rows(indice).Cells(5).Value.ToString) * CDbl(DataGridView1.Rows(indice).Cells(1).Value.ToString))
                If Double.TryParse(valoreRiga, valoreArticolo) Then
                    totValore = totValore + valoreArticolo
                Else
                    mancaValore = mancaValore + 1
                    ' Missing rows are listed by 1-based position, for example " 3, 7,".
                    elencoMancanti = elencoMancanti + " " + CType(indice + 1, String) + ","
                End If
                ' contaArticoli sums the quantities, not the row count.
                If DataGridView1.Rows(indice).Cells(1).Value.ToString <> "" Then contaArticoli = contaArticoli + DataGridView1.Rows(indice).Cells(1).Value
            Next
            ' Rounds away from zero to two decimals, so 10.125 becomes 10.13 before the comma
            ' padding below.
            totValore = Math.Round(totValore, 2, MidpointRounding.AwayFromZero)
            Dim totValoreArray As Object
            Dim totValoreD As Object
            totValoreArray = totValore.ToString
            totValoreD = totValoreArray.ToString.Substring(0, Math.Min(totValoreArray.ToString.Length, totValoreArray.ToString.IndexOf(",") + 3))
            If UBound(Split(totValoreArray, ",")) = 1 Then
                If totValoreArray.ToString.LastIndexOf(",") = totValoreArray.ToString.Length - 2 Then
                    Y = 10
                    A7 = ("0")
                Else
                    If totValoreD.LastIndexOf(",") = totValoreD.Length - 1 Then Y = 20 : A7 = ("00") Else A7 = ""
                End If
            Else
                Y = 0
                A7 = (",00")
            End If
            ' When any row lacks a value, the count and the list of those rows are printed under
            ' the total.
            If mancaValore = 0 Then
                e.Graphics.DrawString("Totale valore € " & totValore & A7, Font5, Brushes.Black, 40, 1066)
            Else
                e.Graphics.DrawString("Totale valore € " & totValore & A7 & "  (N°" & mancaValore & " articoli non hanno un valore indicato!)", Font5, Brushes.Black, 40, 1066)
                e.Graphics.DrawString("Articoli mancanti : " & elencoMancanti, Font5, Brushes.Black, 40, 1110)
            End If
            e.Graphics.DrawString("N° Articoli : " & contaArticoli, Font5, Brushes.Black, 600, 1090)
            ' Ends the print job and resets the counters so that the next print starts at page 1,
            ' row 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Page count is Int(1 + rows/SRighe - 0.01): 45 rows at 20 per page gives
                ' Int(3.24) = 3, and 40 rows gives Int(2.99) = 2.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
            End If
            RIGHEfatte = 0
        Else
            ' More pages follow: the page number is increased here, and the row window moves
            ' forward at the start of the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Font5.Dispose()
        Font5b.Dispose()
        Font6.Dispose()
        Font7.Dispose()
PROC_ERR:
        ' PROC_ERR is also reached when no error occurred, so the error number decides whether to
        ' report.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = Application.StartupPath & "\Error.log"
            ' Each error adds one line to Error.log in the application folder, with
            ' day/month/year, hour:minute, error number, Erl and description.
            IO.File.AppendAllText(NomeFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
