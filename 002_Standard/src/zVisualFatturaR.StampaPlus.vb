' Draws one page of a sales invoice over a scanned background image each time the print document
' asks for a page. The header comes from MySQL by invoice number and year, and the line items come
' from DataGridView1. Form-level counters carry the position from one call to the next: STARTC,
' ENDC, RigaI, RIGHEfatte, NumPagParziale, NumPagine and NumeroRighe. They decide which grid lines
' land on which page, must be set before printing starts, and are reset after the last page or on
' an error. Only the last page gets the VAT summary for rates FIVA1 to FIVA4, the totals and the
' extra charges from TextBox15-17. Amounts are treated as having a decimal comma and are
' right-aligned by allowing five units of width per character.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Imports System.IO.Ports
Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once per page and sets HasMorePages to True until NumPagParziale reaches NumPagine, so
    ''' the print system calls it again for the next page while the shared counters keep the
    ''' position.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        ' Until the next On Error statement, failures are skipped silently, so a failed connection
        ' open or a missing background image does not stop the page here; a failed open surfaces
        ' later when the first query runs.
        On Error Resume Next

        Dim DA, DA2 As MySqlCommand
        Dim DR, DR2 As MySqlDataReader
        Dim DC As New MySqlCommand
        ' The connection is closed again at the end of every page, so each call reopens it here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        DC.Connection = objConnection

        Dim Cont As Integer = 0
        Dim Txt As String

        Dim Font6 As New Font("Arial", 8)
        Dim Font7 As New Font("Arial", 10)
        Dim FontGrassetto As New Font("Arial", 11, FontStyle.Bold)
        Dim Font As New Font("Arial", 10)
        Dim FontTitolo As New Font("Arial", 16, FontStyle.Bold)
        Dim FontGrassettoStampati As New Font("Arial", 7, FontStyle.Bold)


        Dim STRSQL As String
        Dim ID_FATTURA As Integer

        ' The background fills an 800 by 1200 area from the top-left corner, and every later
        ' coordinate is an absolute position on that layout.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any runtime error jumps to Err_PrintDocument, which resets the paging
        ' counters so the next print starts from the first page.
        On Error GoTo Err_PrintDocument

        ' Finds the invoice ID from the number in ComboBox7 and the year in ComboBox1, limited to
        ' rows with an empty Numerazione. If no row matches, reading Item(0) fails and control
        ' goes to the handler; if several match, only the first row read is used.
        STRSQL = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        DA2 = New MySqlCommand(STRSQL, objConnection)
        DA2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        DA2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        DR2 = DA2.ExecuteReader
        DR2.Read()
        ID_FATTURA = DR2.Item(0)
        DR2.Close()

        '---- Intestazione della FATTURA -----------------------------------------------------------
        STRSQL = "Select * FROM IntestazioneFatturaR Where Fattura=" & ID_FATTURA
        ' The header row is read by column position: column 1 and the street, CAP and column 9
        ' lines go top right in bold, and columns 7 and 8 go on the y = 175 document row.
        DA = New MySqlCommand(STRSQL, objConnection)
        DR = DA.ExecuteReader
        DR.Read()
        Txt = DR.Item(1).ToString
        e.Graphics.DrawString(Txt, FontGrassetto, Brushes.Black, 450, 40)
        Txt = "Via " & DR.Item(2).ToString & " N° " & DR.Item(3).ToString
        e.Graphics.DrawString(Txt, FontGrassetto, Brushes.Black, 450, 60)
        Txt = "CAP " & DR.Item(4).ToString & " - " & DR.Item(5).ToString & " - " & DR.Item(6).ToString
        e.Graphics.DrawString(Txt, FontGrassetto, Brushes.Black, 450, 80)
        Txt = DR.Item(7).ToString
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 505, 175)
        Txt = DR.Item(8).ToString
        e.Graphics.DrawString(Txt, Font6, Brushes.Black, 640, 175)
        ' The line for column 9 is drawn only when that column is not empty, so the space at y =
        ' 100 stays blank otherwise.
        If DR.Item(9).ToString <> "" Then
            Txt = "Reg. Sanità N° " & DR.Item(9).ToString
            e.Graphics.DrawString(Txt, FontGrassetto, Brushes.Black, 450, 100)
        End If
        DR.Close()
        ' The customer block on the left comes from the form's text boxes and not from the
        ' database, so it prints whatever is currently on screen.
        Txt = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 20)
        Txt = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 45)
        Txt = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 70)
        Txt = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 95)

        ' The date is built as day/month/year from GIORNO, ComboBox9 and ComboBox1 and converted
        ' with the current culture. A combination that is not a valid date raises an error and
        ' ends the page in the handler.
        Dim DATAFISCALE As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        Txt = "Fattura"
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 175)

        ' A single space in ComboBox11 means no suffix, so the number prints alone; any other
        ' text, including an empty string, is appended after a slash.
        If ComboBox11.Text <> " " Then
            Txt = TextBox24.Text & "/" & ComboBox11.Text
        Else
            Txt = TextBox24.Text
        End If
        ' Shifting left by five units per character of TextBox24 keeps the number's end near x =
        ' 210, so a three-character number starts at 195. The suffix is not counted in the shift.
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 210 - ((TextBox24.Text.Length) * 5), 175)

        Txt = DATAFISCALE
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 280, 175)
        ' The page indicator, such as 2/3, uses the counters as they stand before this page
        ' updates them.
        Txt = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 375, 175)

        Txt = ComboBox4.Text

        e.Graphics.DrawString(Txt, Font7, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
        End If

        If ComboBox6.Visible = True Then
        Else
        End If

        ' STARTC and ENDC are slot indices over the whole document's printed lines. With 20 lines
        ' per page, the first page covers slots 0 to 19, the second covers 20 to 39, and the last
        ' page runs from the previous ENDC up to NumeroRighe.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' Each slot is one 25-unit line. The vertical position 280 + i*25 - (NumPagParziale -
        ' 1)*RigheAssegnatePerPagina*25 brings every page back to y = 280. For example, on page 2
        ' with 20 lines per page, slot 20 gives 280 + 500 - 500 = 280.
        For i = STARTC To ENDC - 1

            ' RIGHEfatte counts the lines already used, wrapped description lines included, so
            ' once it reaches NumeroRighe the remaining slots print nothing.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' The grid row drawn is RigaI, which persists across pages, not the slot index i.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, Font7, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                ' Descriptions under 35 characters fit on one line; longer ones take the wrapping
                ' branch below.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, Font7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    ' An amount that already contains one comma is drawn as is and shifted 20
                    ' units right, while one without a comma gets ',00' added. Against the right
                    ' edge at 580, '12' prints as '12,00' starting at 570, and '12,5' starts at
                    ' 580.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Cont = 20
                        Txt = ""
                    Else
                        Cont = 0
                        Txt = ",00"

                    End If

                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Txt, Font7, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + Cont, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    ' Cell 5 follows the same rule, right-aligned against x = 700.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Cont = 20
                        Txt = ""
                    Else
                        Cont = 0
                        Txt = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Txt, Font7, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + Cont, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' Long descriptions are cut into 35-character chunks printed on consecutive
                    ' lines, with the amounts on the last line. For 80 characters, Int(80/35)+1 =
                    ' 3 chunks: 0-35, 35-70 and 70-80.
                    Dim NumeroIterazioni As Integer = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim Spazio As Integer = 0
                    For j = 0 To NumeroIterazioni - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (j + 1) * 35 Then
                            Spazio = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring((35 * j), Spazio), Font7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            ' Moving i forward puts the next chunk 25 units lower and also uses up
                            ' slots of the outer loop, so a wrapped description takes as many
                            ' slots as NumeroRighe reserved for it. The last chunk does not
                            ' advance i, so the amounts and the cell 0 and 1 text share its line.
                            i = i + 1
                        Else
                            ' The last chunk takes whatever remains. For 80 characters and j = 2,
                            ' that is 80 - 70 = 10 characters from position 70; for exactly 70
                            ' characters, the second chunk is 35 long.
                            Spazio = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length) - (j * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring((35 * j), Spazio), Font7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' Every chunk counts as a used line, matching the (length - 1) \ 35 + 1 lines
                    ' reserved per row when NumeroRighe is recounted at the end.
                    RIGHEfatte = RIGHEfatte + NumeroIterazioni

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Cont = 20
                        Txt = ""
                    Else
                        Cont = 0
                        Txt = ",00"

                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Txt, Font7, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + Cont, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Cont = 20
                        Txt = ""
                    Else
                        Cont = 0
                        Txt = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Txt, Font7, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + Cont, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If

                ' Cells 0 and 1 are joined and right-aligned by the length of cell 1 against x =
                ' 460. For a wrapped description, this lands on the line of its last chunk.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, Font7, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

            End If

            ' One grid row is consumed per pass of the outer loop, even when that pass printed
            ' nothing.
            RigaI = RigaI + 1
        Next

        ' Only the page where NumPagParziale has reached NumPagine prints the summary and totals;
        ' earlier pages take the HasMorePages = True branch.
        If NumPagParziale >= NumPagine Then

            Dim TOTIVA1 As Double = 0
            Dim TOTIVA2 As Double = 0
            Dim TOTIVA3 As Double = 0
            Dim TOTIVA4 As Double = 0
            Dim ImportoNettoIva1 As Double = 0
            Dim ImportoNettoIva2 As Double = 0
            Dim ImportoNettoIva3 As Double = 0
            Dim ImportoNettoIva4 As Double = 0
            Dim ImportoDoc As String = ""
            Dim Docimporto As String
            Dim Imponibile
            Dim ImportoAS As String
            Dim T1 As Double = 0
            Dim T2 As Double = 0
            Dim T3 As Double = 0
            Dim T4 As Double = 0
            Dim TV As Double = 0
            Dim TT As String
            Dim DDOC As String = ""
            '*------------ Stampiamo il Riepilogo IVA delle Fatture -------------------------
            For i = 0 To DataGridView1.RowCount - 1
                ' Each grid row is bucketed by its rate in cell 6, compared with FIVA1 to FIVA4:
                ' cell 5 is summed into that rate's TOTIVA and cell 7 into its T. A row matching
                ' none of the four adds to neither bucket, and an empty grid never enters the
                ' loop, so no summary lines are drawn.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    'Riga1-----------------------------------------
                    Case FIVA1
                        TOTIVA1 = TOTIVA1 + DataGridView1.Rows(i).Cells(5).Value
                        T1 = T1 + DataGridView1.Rows(i).Cells(7).Value
                        'Riga2-----------------------------------------
                    Case FIVA2
                        TOTIVA2 = TOTIVA2 + DataGridView1.Rows(i).Cells(5).Value
                        T2 = T2 + DataGridView1.Rows(i).Cells(7).Value
                        'Riga3-----------------------------------------
                    Case FIVA3
                        TOTIVA3 = TOTIVA3 + DataGridView1.Rows(i).Cells(5).Value
                        T3 = T3 + DataGridView1.Rows(i).Cells(7).Value
                        'Riga4-----------------------------------------
                    Case FIVA4
                        TOTIVA4 = TOTIVA4 + DataGridView1.Rows(i).Cells(5).Value
                        T4 = T4 + DataGridView1.Rows(i).Cells(7).Value
                End Select

                TV = TV + DataGridView1.Rows(i).Cells(7).Value

                ' The summary rows are drawn once, on the last pass, when every bucket is
                ' complete.
                If i = DataGridView1.RowCount - 1 Then


                    'Stampiamo importo Iva 1 e relativa Aliquota-------------------------------

                    ImportoDoc = TOTIVA1.ToString.Substring(0, If(TOTIVA1.ToString.IndexOf(",") < 0, TOTIVA1.ToString.Length, TOTIVA1.ToString.IndexOf(",") + 2))
                    ' ImportoDoc keeps the value up to one digit after the comma, so 12.5 becomes
                    ' '12,5'. A comma second from the end then adds a '0' and a 10-unit shift,
                    ' giving '12,50', while a value with no comma gets ',00'. Every amount below
                    ' is formatted with this same pattern.
                    If UBound(Split(TOTIVA1, ",")) = 1 Then
                        If ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Font7, Brushes.Black, 54, 873)
                    ' The rate-1 total is right-aligned against x = 210 using the length of the
                    ' trimmed text, plus the shift for the padding.
                    e.Graphics.DrawString(TOTIVA1 & Docimporto, Font7, Brushes.Black, 210 - (Int(ImportoDoc.ToString.Length) * 5) + Cont, 873)
                    Cont = 0

                    'Stampiamo Importo Netto Iva 1
                    ImportoNettoIva1 = CDbl("0,00")
                    e.Graphics.DrawString(ImportoNettoIva1 & ",00", Font7, Brushes.Black, 300 - (Int(ImportoNettoIva1.ToString.Length) * 5) + Cont, 873)

                    'Stampiamo importo Iva 2 e relativa Aliquota-------------------------------
                    ImportoDoc = TOTIVA2.ToString.Substring(0, If(TOTIVA2.ToString.IndexOf(",") < 0, TOTIVA2.ToString.Length, TOTIVA2.ToString.IndexOf(",") + 2))
                    If UBound(Split(TOTIVA2, ",")) = 1 Then
                        If ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Font7, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TOTIVA2 & Docimporto, Font7, Brushes.Black, 210 - (Int(ImportoDoc.ToString.Length) * 5) + Cont, 895)

                    'Stampiamo Importo Netto Iva 2

                    ImportoNettoIva2 = ((TOTIVA2 - T2) / 100) * FIVA2
                    ' The VAT for rate 2 is (TOTIVA2 - T2) / 100 * FIVA2, rounded to two decimals
                    ' with halves away from zero. With TOTIVA2 = 100, T2 = 10 and FIVA2 = 22 it is
                    ' 19.8, printed as '19,80' under a decimal-comma culture.
                    ImportoNettoIva2 = Math.Round(ImportoNettoIva2, 2, MidpointRounding.AwayFromZero)
                    ImportoAS = ImportoNettoIva2.ToString.Substring(0, If(ImportoNettoIva2.ToString.IndexOf(",") < 0, ImportoNettoIva2.ToString.Length, ImportoNettoIva2.ToString.IndexOf(",") + 2))
                    If UBound(Split(ImportoNettoIva2, ",")) = 1 Then
                        If ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    ' The rate-2 VAT is drawn against x = 300 on the same y = 895 row as its base
                    ' amount.
                    e.Graphics.DrawString(ImportoNettoIva2 & Docimporto, Font7, Brushes.Black, 300 - (Int(ImportoAS.ToString.Length) * 5) + Cont, 895)

                    'Stampiamo importo Iva 3 e relativa Aliquota-------------------------------
                    ImportoDoc = TOTIVA3.ToString.Substring(0, If(TOTIVA3.ToString.IndexOf(",") < 0, TOTIVA3.ToString.Length, TOTIVA3.ToString.IndexOf(",") + 2))
                    If UBound(Split(TOTIVA3, ",")) = 1 Then
                        If ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Font7, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TOTIVA3 & Docimporto, Font7, Brushes.Black, 210 - (Int(ImportoDoc.ToString.Length) * 5) + Cont, 917)

                    'Stampiamo Importo Netto Iva 3

                    ImportoNettoIva3 = ((TOTIVA3 - T3) / 100) * FIVA3
                    ' Rate 3 uses the same computation and rounding, on the y = 917 row.
                    ImportoNettoIva3 = Math.Round(ImportoNettoIva3, 2, MidpointRounding.AwayFromZero)
                    ImportoAS = ImportoNettoIva3.ToString.Substring(0, If(ImportoNettoIva3.ToString.IndexOf(",") < 0, ImportoNettoIva3.ToString.Length, ImportoNettoIva3.ToString.IndexOf(",") + 2))
                    If UBound(Split(ImportoNettoIva3, ",")) = 1 Then
                        If ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(ImportoNettoIva3 & Docimporto, Font7, Brushes.Black, 300 - (Int(ImportoAS.ToString.Length) * 5) + Cont, 917)

                    'Stampiamo importo Iva 4 e relativa Aliquota-------------------------------
                    ImportoDoc = TOTIVA4.ToString.Substring(0, If(TOTIVA4.ToString.IndexOf(",") < 0, TOTIVA4.ToString.Length, TOTIVA4.ToString.IndexOf(",") + 2))
                    If UBound(Split(ImportoDoc, ",")) = 1 Then
                        If ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Font7, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TOTIVA4 & Docimporto, Font7, Brushes.Black, 210 - (Int(ImportoDoc.ToString.Length) * 5) + Cont, 939)

                    'Stampiamo Importo Netto Iva 4

                    ImportoNettoIva4 = ((TOTIVA4 - T4) / 100) * FIVA4
                    ' Rate 4 uses the same computation and rounding, on the y = 939 row.
                    ImportoNettoIva4 = Math.Round(ImportoNettoIva4, 2, MidpointRounding.AwayFromZero)
                    ImportoAS = ImportoNettoIva4.ToString.Substring(0, If(ImportoNettoIva4.ToString.IndexOf(",") < 0, ImportoNettoIva4.ToString.Length, ImportoNettoIva4.ToString.IndexOf(",") + 2))
                    If UBound(Split(ImportoNettoIva4, ",")) = 1 Then
                        If ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 2) Then
                            Cont = 10
                            Docimporto = "0"
                        ElseIf ImportoAS.LastIndexOf(",") = (ImportoAS.Length - 1) Then
                            Cont = 20
                            Docimporto = "00"
                        Else
                            Docimporto = ""
                        End If
                    Else
                        Cont = 0
                        Docimporto = ",00"
                    End If
                    e.Graphics.DrawString(ImportoNettoIva4 & Docimporto, Font7, Brushes.Black, 300 - (Int(ImportoAS.ToString.Length) * 5) + Cont, 939)
                End If
            Next

            '----Stampo totale Fattura IVA -----------------------

            TV = T1 + T2 + T3 + T4
            ' TV is recomputed from the four buckets, replacing the running sum built in the loop,
            ' so only rows matching a rate count toward it. It is drawn right-aligned at x = 250
            ' on the y = 807 totals row.
            TT = TV.ToString.Substring(0, If(TV.ToString.IndexOf(",") < 0, TV.ToString.Length, TV.ToString.IndexOf(",") + 2))
            If UBound(Split(TV, ",")) = 1 Then
                If TT.LastIndexOf(",") = (TT.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf TT.LastIndexOf(",") = (TT.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TV & Docimporto, Font7, Brushes.Black, 250 - (Int(TT.ToString.Length) * 5) + Cont, 807)


            Dim TOTDOC
            ' TOTDOC is the cell 5 sum over the four rates and is drawn against x = 90 on the same
            ' row.
            TOTDOC = TOTIVA1 + TOTIVA2 + TOTIVA3 + TOTIVA4
            'Calcolo Netto------------------------------------------------------------
            ImportoDoc = TOTDOC.ToString.Substring(0, If(TOTDOC.ToString.IndexOf(",") < 0, TOTDOC.ToString.Length, TOTDOC.ToString.IndexOf(",") + 2))
            If UBound(Split(TOTDOC, ",")) = 1 Then
                If ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf ImportoDoc.LastIndexOf(",") = (ImportoDoc.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TOTDOC & Docimporto, Font7, Brushes.Black, 90 - (Int(ImportoDoc.ToString.Length) * 5) + Cont, 807)
            ' The extra charges in TextBox15-17 are converted with CDbl in the current culture. An
            ' empty box counts as 0; a non-numeric box raises an error that jumps to Err_PrintDocument. For
            ' example, 500 - 20 + 5 + 0 + 0 = 485.
            Dim TOTALEDADOC As Double = TOTDOC - TV + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            ' The total after subtracting TV and adding the charges is right-aligned at x = 700
            ' using the length of its full, untrimmed text.
            DDOC = TOTALEDADOC.ToString.Substring(0, If(TOTALEDADOC.ToString.IndexOf(",") < 0, TOTALEDADOC.ToString.Length, TOTALEDADOC.ToString.IndexOf(",") + 2))
            If UBound(Split(TOTALEDADOC, ",")) = 1 Then
                If TOTALEDADOC.ToString.LastIndexOf(",") = (TOTALEDADOC.ToString.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf DDOC.LastIndexOf(",") = (DDOC.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TOTALEDADOC & Docimporto, Font7, Brushes.Black, 700 - (Int(TOTALEDADOC.ToString.Length) * 5) + Cont, 807)

            'Calcolo Iva-------------------------------------------------------------
            Dim SIMVA As Double = ImportoNettoIva1 + ImportoNettoIva2 + ImportoNettoIva3 + ImportoNettoIva4
            ' SIMVA adds the four computed VAT amounts and is drawn against x = 595 on the y = 840
            ' row.
            Dim DIVA As String = SIMVA.ToString.Substring(0, If(SIMVA.ToString.IndexOf(",") < 0, SIMVA.ToString.Length, SIMVA.ToString.IndexOf(",") + 2))
            If UBound(Split(SIMVA, ",")) = 1 Then
                If DIVA.LastIndexOf(",") = (DIVA.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf DIVA.LastIndexOf(",") = (DIVA.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(SIMVA & Docimporto, Font7, Brushes.Black, 595 - (Int(DIVA.ToString.Length) * 5) + Cont, 840)

            'Stampiamo totale Fattura Imponibile
            Imponibile = (TOTALEDADOC + SIMVA)
            Imponibile = DataGridView3.Item(1, 0).Value
            If UBound(Split(Imponibile, ",")) = 1 Then
                Cont = 20
                Docimporto = ""
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(Imponibile & Docimporto, Font7, Brushes.Black, 700 - (Int(Imponibile.ToString.Length) * 5) + Cont, 840)

            ' The three charge boxes are printed as typed, with the same comma padding, at the
            ' fixed left positions 100, 250 and 430; unlike the amounts above, they are not
            ' right-aligned.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Docimporto, Font7, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Docimporto, Font7, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 2) Then
                    Cont = 10
                    Docimporto = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 1) Then
                    Cont = 20
                    Docimporto = "00"
                Else
                    Docimporto = ""
                End If
            Else
                Cont = 0
                Docimporto = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Docimporto, Font7, Brushes.Black, 430, 840)
            ' Ending the job resets STARTC, ENDC, NumPagParziale, RIGHEfatte and RigaI and
            ' recounts NumeroRighe from the grid, so another print of the same grid starts from
            ' its first line.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Each grid row reserves (length - 1) \ 35 + 1 lines, so an 80-character description
                ' counts as 3.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' This rounds the page count up. With 20 lines per page, 40 lines give Int(2.99) = 2
            ' pages, 41 give Int(3.04) = 3, and an empty grid gives 0.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))


            RIGHEfatte = 0
            RigaI = 0


        Else
            ' Requesting another call means the next call starts with STARTC at this page's ENDC
            ' and with the incremented page number.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If

        ' This is reached on both branches when no error occurred; the handler below closes the
        ' connection itself after a jump.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Err_PrintDocument:

        ' Err.Number is 0 when the label is reached by falling through, so the handler body runs
        ' only after a jump. It resets the same counters as the last page, except NumeroRighe and
        ' NumPagine, shows a message and appends a line to Error.log in the application folder.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCr & vbLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
            ' Either reader may still be open if the jump came mid-read, so each is closed only
            ' when it exists and is not already closed, before the connection itself.
            If DR2 IsNot Nothing AndAlso Not DR2.IsClosed Then DR2.Close()
            If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
        End If

        ' The fonts are disposed on both paths, because the handler falls through to here.
        Font6.Dispose()
        Font7.Dispose()
        FontGrassetto.Dispose()
        Font.Dispose()
        FontTitolo.Dispose()
        FontGrassettoStampati.Dispose()

    End Sub

End Class
