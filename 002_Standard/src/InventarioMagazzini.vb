' Builds a stock list for one warehouse or for all of them, then prints it or exports it to Excel.
' Button1 turns the Movimenti rows up to the picked date into per-item stock, looks up each item
' in Merce and fills DataGridView1; the check boxes, mapped through Caselle, choose which columns
' are shown and exported. Button7 sets the page count from the grid and opens a preview, whose
' PrintPage handler draws SRighe grid rows per page. The fields STARTC, ENDC, RIGHEfatte and
' NumPagParziale carry the position from one page to the next, and the last page resets them.
' Button10 writes the same rows to a workbook saved beside the program.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing


Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One shared Jet connection, built when the form is created from the database path in
    ''' Principale.TextBox5; PrintPage opens it if closed, and the Load, Button1 and Button10
    ''' handlers pass it to LeggiRighe.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Paging state kept between PrintPage calls: NumeroRighe and NumPagine are set before
    ''' printing, NumPagParziale is the 1-based page being drawn, STARTC and ENDC bound that page's
    ''' grid rows, and RIGHEfatte counts the rows already drawn.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    ''' <summary>
    ''' Set to 1 after the missing-header warning, so the warning shows once per preview; Button7
    ''' sets it back to 0.
    ''' </summary>
    Dim SAllert As Integer = 0
    ''' <summary>
    ''' Grid rows per printed page, used both for the page count and to place each row on its page.
    ''' </summary>
    Dim SRighe As Object = 20


    ''' <summary>
    ''' Called once per page: draws the grid rows from STARTC to ENDC-1, and on the last page the
    ''' totals, then either asks for another page or resets the paging fields.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        Dim objConnection2 As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objConnection2.Connection = objConnection

        Dim test1 As Object
        Dim test2 As Object
        Dim VirgolaTot As Integer = 0

        Dim VirgolaTmp As String

        Dim Font01 As New Font("Arial", 8)
        Dim font02 As New Font("Arial", 9, FontStyle.Bold)
        Dim font03 As New Font("Arial", 8)
        Dim font04 As New Font("Arial", 10, FontStyle.Bold)


        ' Vertical step between printed text lines; each grid row takes three of them, so 54 units
        ' per row.
        Dim R As Object = 18

        '--------------
        '   D A T I 
        '.............
        '--------------

        Dim TmpDati01 As Object
        Dim TmpDati02 As Object
        Dim TmpDati03 As Object
        Dim TmpDati04 As Object
        Dim TmpDati05 As Object
        Dim TmpDati06 As Object
        Dim TmpDati07 As Object
        Dim TmpDati08 As Object
        Dim TmpDati09 As Object
        Dim TmpDati10 As Object
        Dim TmpDati11 As Object
        Dim TmpDati12 As Object
        Dim TmpDati13 As Object
        Dim TmpDati14 As Object
        Dim TmpDati15 As Object

        Dim TagliaA As Object
        Dim TagliaV As Object

        '--------------
        '  FINE DATI 
        '.............
        '--------------


        Dim Query As String

        '/////////////////////////////////////////////////////////////
        'STAMPA INTESTAZIONE
        '/////////////////////////////////////////////////////////////

        If CheckBox1.Checked = True Then

            Dim Stringa3 As String

            ' WHERE 1 is always true, so this counts every row of DatiFatture; only the first row
            ' is read below.
            Query = "Select count(*) FROM DatiFatture WHERE 1"
            Dim Command3 As New OleDb.OleDbCommand(Query, objConnection)
            Dim ListDati3 As OleDb.OleDbDataReader = Command3.ExecuteReader
            ListDati3.Read()
            Dim DaticheckDatiFatture As Object = ListDati3.Item(0)
            ListDati3.Close()

            Dim DameData As Date

            If DaticheckDatiFatture > 0 Then

                DameData = DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year

                Query = "Select * FROM DatiFatture WHERE 1"
                Dim CommandDatiFatture As New OleDb.OleDbCommand(Query, objConnection)
                Dim ListDatiFatture As OleDb.OleDbDataReader = CommandDatiFatture.ExecuteReader
                ListDatiFatture.Read()

                Stringa3 = ListDatiFatture(1).ToString

                e.Graphics.DrawString(Stringa3, font04, Brushes.Black, 40, 25)

                e.Graphics.DrawString("Data " & DameData, font04, Brushes.Black, 600, 25)

                ' Address line built from fixed column positions of DatiFatture: 2 street, 3
                ' number, 5 and 4 joined by a dash, 7 VAT number.
                Stringa3 = "Via " & ListDatiFatture(2).ToString & " N° " & ListDatiFatture(3).ToString & " , " & ListDatiFatture(5).ToString & " - " & ListDatiFatture(4).ToString & "   P.iva: " & ListDatiFatture(7).ToString

                e.Graphics.DrawString(Stringa3, font04, Brushes.Black, 40, 50)

                ListDatiFatture.Close()
            Else 'NON ESISTONO DATI IMMESSI 
                If SAllert = 0 Then MsgBox("Impossibile Stampare l'intestazione." + Chr(13) + "I dati non sono ancora stati inseriti!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly) : SAllert = 1
            End If

        End If
        '//////////////////////////////////////////////////////////////////////////////////
        'FINE
        '//////////////////////////////////////////////////////////////////////////////////

        Dim VarStringa As String

        ' Page counter at the foot of each page, for example 2/3.
        VarStringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(VarStringa, Font01, Brushes.Black, 700, 1125)

        ' Each page starts where the previous one ended; pages before the last take SRighe rows
        ' and the last ends at NumeroRighe. With 45 rows and SRighe 20 the windows are 0-20, 20-40
        ' and 40-45.
        If NumPagParziale = NumPagine Then '//////////////////////////ULTIMA PAGINA //////////
            STARTC = ENDC
            ENDC = NumeroRighe
        Else '////////////////////////////////////ALTRE PAGINE /////////////////////////////
            STARTC = ENDC
            ENDC = ENDC + SRighe
        End If

        test1 = 0
        test2 = 0


        ' Row ID 1 of Table04 supplies the titles of free fields 1 to 6 (its columns 2 to 7),
        ' trimmed; an empty value or a missing row falls back to "Dato 0n". Slots 0 and 7 of
        ' ArrayTitolo are never filled.
        Query = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        Dim Command = New OleDb.OleDbCommand(Query, objConnection)
        Dim ListDati = Command.ExecuteReader
        ListDati.Read()
        Dim DatiCheck As Integer = ListDati.Item(0)
        ListDati.Close()

        Dim ArrayTitolo() As String
        ReDim ArrayTitolo(7)

        If DatiCheck > 0 Then

            Query = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            Dim Command2 = New OleDb.OleDbCommand(Query, objConnection)
            Dim ListDati2 = Command2.ExecuteReader
            ListDati2.Read()

            ArrayTitolo(1) = ListDati2(2).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(1) = "" Then ArrayTitolo(1) = "Dato 01"
            ArrayTitolo(2) = ListDati2(3).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(2) = "" Then ArrayTitolo(2) = "Dato 02"
            ArrayTitolo(3) = ListDati2(4).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(3) = "" Then ArrayTitolo(3) = "Dato 03"
            ArrayTitolo(4) = ListDati2(5).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(4) = "" Then ArrayTitolo(4) = "Dato 04"
            ArrayTitolo(5) = ListDati2(6).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(5) = "" Then ArrayTitolo(5) = "Dato 05"
            ArrayTitolo(6) = ListDati2(7).ToString.TrimStart(" ").TrimEnd(" ")
            If ArrayTitolo(6) = "" Then ArrayTitolo(6) = "Dato 06"

            ListDati2.Close()

        Else

            ArrayTitolo(1) = "Dato 01"
            ArrayTitolo(2) = "Dato 02"
            ArrayTitolo(3) = "Dato 03"
            ArrayTitolo(4) = "Dato 04"
            ArrayTitolo(5) = "Dato 05"
            ArrayTitolo(6) = "Dato 06"

        End If

        For X As Integer = STARTC To ENDC - 1

            ' Same test as RIGHEfatte < NumeroRighe: once every grid row has been drawn, nothing
            ' more is drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then


                TmpDati02 = "Q.tà: " & DataGridView1.Rows(X).Cells(1).Value


                If CheckBox4.Checked = True Then
                    TmpDati06 = "  COD BAR: " & DataGridView1.Rows(X).Cells(2).Value
                Else
                    TmpDati06 = ""
                End If


                TmpDati03 = " Des: " & DataGridView1.Rows(X).Cells(4).Value


                If CheckBox2.Checked = True Then
                    TmpDati04 = "  Prezzo A.: € " & DataGridView1.Rows(X).Cells(5).Value
                    ' Pads the price to two decimals when the text holds exactly one comma; the
                    ' copy cut two characters past the comma shows how many decimals follow. "€
                    ' 12,5" ends one place after the comma, so "0" is added (12,50); "€ 12," gets
                    ' "00"; text with no comma gets ",00". Only the suffix is added, and TmpDati04
                    ' itself is not cut.
                    TagliaA = TmpDati04.ToString.Substring(0, Math.Min(TmpDati04.ToString.IndexOf(",") + 3, TmpDati04.ToString.Length))


                    If UBound(Split(TmpDati04, ",")) = 1 Then '0=parte sinistra della virgola 1=parte destra   virgole=1 --> c'è uno spezzone che prevede sicuro che c'è una virgola (che sarebbe 2)
                        If TagliaA.LastIndexOf(",") = TagliaA.Length - 2 Then 'Separo la virgola
                            VirgolaTot = 10
                            VirgolaTmp = "0"
                        Else
                            If TagliaA.LastIndexOf(",") = TagliaA.Length - 1 Then 'Separo la virgola
                                VirgolaTmp = "00"
                                VirgolaTot = 20
                            Else

                                VirgolaTmp = ""
                            End If
                        End If
                    Else
                        VirgolaTot = 0
                        VirgolaTmp = ",00"
                    End If

                    TmpDati04 = TmpDati04 & VirgolaTmp

                Else

                    TmpDati04 = ""

                End If

                If CheckBox5.Checked = True Then
                    TmpDati01 = "  Cod.Int: " & DataGridView1.Rows(X).Cells(3).Value
                Else

                    TmpDati01 = ""

                End If

                If CheckBox9.Checked = True Then
                    TmpDati07 = "  " & ArrayTitolo(1) & ": " & DataGridView1.Rows(X).Cells(6).Value

                    ' Column 13 holds the item type: LAC and LENTE replace the Table04 title with
                    ' their own label, SOLUZIONE drops the field, and any other type keeps the
                    ' title.
                    Select Case DataGridView1.Rows(X).Cells(13).Value
                        Case "LAC"
                            TmpDati07 = "  Materiale: " & DataGridView1.Rows(X).Cells(6).Value
                        Case "LENTE"
                            TmpDati07 = "  Trattamento: " & DataGridView1.Rows(X).Cells(6).Value
                        Case "SOLUZIONE"
                            TmpDati07 = ""
                    End Select
                Else

                    TmpDati07 = ""

                End If

                If CheckBox10.Checked = True Then
                    TmpDati08 = "  " & ArrayTitolo(2) & ": " & DataGridView1.Rows(X).Cells(7).Value

                    Select Case DataGridView1.Rows(X).Cells(13).Value
                        Case "LAC"
                            TmpDati08 = "  R.Base: " & DataGridView1.Rows(X).Cells(7).Value
                        Case "LENTE"
                            TmpDati08 = "  Cilindro: " & DataGridView1.Rows(X).Cells(7).Value
                        Case "SOLUZIONE"
                            TmpDati08 = ""
                    End Select

                Else

                    TmpDati08 = ""

                End If

                If CheckBox11.Checked = True Then
                    TmpDati09 = "  " & ArrayTitolo(3) & ": " & DataGridView1.Rows(X).Cells(8).Value
                Else
                    TmpDati09 = ""
                End If


                If CheckBox7.Checked = True Then

                    TmpDati10 = "  Cod.Est: " & DataGridView1.Rows(X).Cells(9).Value

                Else

                    TmpDati10 = ""

                End If

                If CheckBox3.Checked = True Then
                    ' Same two-decimal padding as the purchase price, applied to the sale price in
                    ' column 10.
                    TmpDati05 = "  PrezzoV: € " & DataGridView1.Rows(X).Cells(10).Value
                    TagliaV = TmpDati05.ToString.Substring(0, Math.Min(TmpDati05.ToString.IndexOf(",") + 3, TmpDati05.ToString.Length))

                    If UBound(Split(TmpDati05, ",")) = 1 Then '0=parte sinistra della virgola 1=parte destra   virgole=1 --> c'è uno spezzone che prevede sicuro che c'è una virgola (che sarebbe 2)
                        If TagliaV.LastIndexOf(",") = TagliaV.Length - 2 Then 'Separo la virgola
                            VirgolaTot = 10
                            VirgolaTmp = "0"
                        Else
                            If TagliaV.LastIndexOf(",") = TagliaV.Length - 1 Then 'Separo la virgola
                                VirgolaTmp = "00"
                                VirgolaTot = 20
                            Else

                                VirgolaTmp = ""
                            End If
                        End If
                    Else
                        VirgolaTot = 0
                        VirgolaTmp = ",00"
                    End If

                    TmpDati05 = TmpDati05 & VirgolaTmp

                Else

                    TmpDati05 = ""

                End If

                If CheckBox12.Checked = True Then

                    TmpDati11 = "  " & ArrayTitolo(4) & ": " & DataGridView1.Rows(X).Cells(11).Value

                    Select Case DataGridView1.Rows(X).Cells(13).Value
                        Case "LAC"
                            TmpDati11 = "  Diametro: " & DataGridView1.Rows(X).Cells(11).Value
                        Case "LENTE"
                            TmpDati11 = "  Diametri: " & DataGridView1.Rows(X).Cells(11).Value
                        Case "SOLUZIONE"
                            TmpDati11 = ""
                    End Select

                Else

                    TmpDati11 = ""

                End If

                If CheckBox13.Checked = True Then

                    TmpDati12 = "  " & ArrayTitolo(5) & ": " & DataGridView1.Rows(X).Cells(12).Value

                Else

                    TmpDati12 = ""

                End If

                If CheckBox14.Checked = True Then

                    TmpDati13 = "  " & ArrayTitolo(6) & ": " & DataGridView1.Rows(X).Cells(13).Value

                Else

                    TmpDati13 = ""

                End If

                If CheckBox6.Checked = True Then

                    TmpDati14 = ""

                Else

                    TmpDati14 = ""

                End If

                If CheckBox7.Checked = True Then
                    TmpDati15 = "   Fornitore: " & DataGridView1.Rows(X).Cells(15).Value
                Else

                    TmpDati15 = ""

                End If


                ' test1 is X plus two for each row already drawn on this page. Once the page
                ' offset below is subtracted, row i of a page lands at 100 + 3·i·R. Page 2, SRighe
                ' 20, X 23 (i = 3): test1 = 29, so y = 100 + 522 - 360 = 262.
                test1 = X + test2

                Dim Finestruolo As String = ""

                Dim VARCalcolo As Double
                Dim PART1 As String
                Dim PART2 As Object

                ' The line value is quantity times purchase price, shown only when both cells have
                ' text. The comma check works on the cut copy PART2, and the suffix is added to
                ' the full number.
                If Not (DataGridView1.Rows(X).Cells(1).Value.ToString = "") And Not (DataGridView1.Rows(X).Cells(5).Value.ToString = "") Then

                    VARCalcolo = DataGridView1.Rows(X).Cells(1).Value * DataGridView1.Rows(X).Cells(5).Value * 1
                    PART1 = "  Valore Tot: € " & VARCalcolo.ToString
                    PART2 = PART1.ToString.Substring(0, Math.Min(PART1.ToString.IndexOf(",") + 3, PART1.ToString.Length))
                    If UBound(Split(PART1, ",")) = 1 Then '0=parte sinistra della virgola 1=parte destra   virgole=1 --> c'è uno spezzone che prevede sicuro che c'è una virgola (che sarebbe 2)
                        If PART2.LastIndexOf(",") = PART2.Length - 2 Then 'Separo la virgola
                            VirgolaTot = 10
                            VirgolaTmp = "0"
                        Else
                            If PART2.LastIndexOf(",") = PART2.Length - 1 Then 'Separo la virgola
                                VirgolaTmp = "00"
                                VirgolaTot = 20
                            Else

                                VirgolaTmp = ""
                            End If
                        End If
                    Else
                        VirgolaTot = 0
                        VirgolaTmp = ",00"
                    End If

                    PART1 = "  Valore Tot: € " & VARCalcolo.ToString & VirgolaTmp
                Else

                    PART1 = "  Valore Tot: NON NOTO!"

                End If


                ' First line of the row: ordinal, quantity, internal code, description and line
                ' value.
                e.Graphics.DrawString(RIGHEfatte + 1 & ") " & TmpDati02 & TmpDati01 & TmpDati03 & PART1, Font01, Brushes.Black, 40, 100 + (test1 * R) - ((NumPagParziale - 1) * SRighe * R))

                ' Indent for the next two lines: two spaces per digit of RIGHEfatte plus two more.
                ' RIGHEfatte 9 gives four spaces; 12 gives six.
                For YY = 0 To (RIGHEfatte.ToString.Length)

                    Finestruolo += "  "

                Next

                ' Second line: barcode, supplier, external code and the two prices. The third line
                ' holds the titled free fields.
                e.Graphics.DrawString(Finestruolo & TmpDati06 & TmpDati15 & TmpDati10 & TmpDati04 & TmpDati05, Font01, Brushes.Black, 40, 100 + ((test1 + 1) * R) - ((NumPagParziale - 1) * SRighe * R))
                e.Graphics.DrawString(Finestruolo & TmpDati14 & TmpDati07 & TmpDati08 & TmpDati09 & TmpDati11 & TmpDati12 & TmpDati13, Font01, Brushes.Black, 40, 100 + ((test1 + 2) * R) - ((NumPagParziale - 1) * SRighe * R))

                ' Separator 13 units below the third line, from x 30 to 720.
                e.Graphics.DrawLine(Pens.Black, 30, 100 + ((test1 + 2) * R + (13)) - ((NumPagParziale - 1) * SRighe * R), 720, 100 + ((test1 + 2) * R + (13)) - ((NumPagParziale - 1) * SRighe * R))


                ' test2 keeps the three-line spacing, and RIGHEfatte records the next grid index
                ' for both the guard and the numbering.
                test2 = test2 + 2
                RIGHEfatte = X + 1
            End If

        Next

        ' The totals cover the whole grid, not only this page.
        If NumPagParziale = NumPagine Then '//////////////////////////ULTIMA PAGINA //////////

            Dim TMPVAR As Double
            Dim ArrayVAR As Object
            Dim Array2VAR As Object

            Dim TMPVARCarrello As Double
            Dim ArrayVARCarrello As String

            Dim RigheSaltate As Integer

            Dim RigheSaltateTMP As String

            Dim FinaltoTot As Integer
            '------------------------------------------------------------------------------------------

            TMPVAR = 0
            TMPVARCarrello = 0
            RigheSaltate = 0
            RigheSaltateTMP = ""

            FinaltoTot = 0

            For X As Integer = 0 To DataGridView1.Rows.Count - 1

                'QTà *PZ
                Try
                    ' Multiplies the two cell texts by late-bound conversion. A cell that cannot
                    ' convert, such as an empty one, throws, and the row is listed as skipped by
                    ' its 1-based position.
                    ArrayVARCarrello = DataGridView1.Rows(X).Cells(5).Value.ToString * DataGridView1.Rows(X).Cells(1).Value.ToString

                    TMPVARCarrello = ArrayVARCarrello 'Iva Eliminata 05/11/12

                    TMPVAR += TMPVARCarrello

                Catch ex As Exception
                    RigheSaltate += 1
                    RigheSaltateTMP += " ID:" & X + 1 & ","

                End Try

                ' The article count adds only numeric quantities, so a row skipped above can still
                ' be counted here.
                If IsNumeric(DataGridView1.Rows(X).Cells(1).Value) Then FinaltoTot += DataGridView1.Rows(X).Cells(1).Value

            Next

            ' Rounded to two decimals, halves away from zero, then padded like the row prices:
            ' 1234,5 prints as 1234,50.
            TMPVAR = Math.Round(TMPVAR, 2, MidpointRounding.AwayFromZero)

            ArrayVAR = TMPVAR.ToString

            'Taglia della virgola
            Array2VAR = ArrayVAR.ToString.Substring(0, Math.Min(ArrayVAR.ToString.IndexOf(",") + 3, ArrayVAR.ToString.Length))

            If UBound(Split(ArrayVAR, ",")) = 1 Then '0=parte sinistra della virgola 1=parte destra   virgole=1 --> c'è uno spezzone che prevede sicuro che c'è una virgola (che sarebbe 2)
                If Array2VAR.LastIndexOf(",") = Array2VAR.Length - 2 Then 'Separo la virgola
                    VirgolaTot = 10
                    VirgolaTmp = "0"
                Else
                    If Array2VAR.LastIndexOf(",") = Array2VAR.Length - 1 Then 'Separo la virgola
                        VirgolaTmp = "00"
                        VirgolaTot = 20
                    Else

                        VirgolaTmp = ""
                    End If
                End If
            Else
                VirgolaTot = 0
                VirgolaTmp = ",00"

            End If

            ' When rows were skipped, a second line names them, so the total reads as partial.
            If RigheSaltate = 0 Then
                e.Graphics.DrawString("Totale valore € " & TMPVAR & VirgolaTmp, Font01, Brushes.Black, 40, 1000 + 66)
            Else

                e.Graphics.DrawString("Totale valore € " & TMPVAR & VirgolaTmp & "  (N°" & RigheSaltate & " articoli non hanno un valore indicato!)", Font01, Brushes.Black, 40, 1000 + 66)
                e.Graphics.DrawString("Articoli mancanti : " & RigheSaltateTMP, Font01, Brushes.Black, 40, 1000 + 110)
            End If

            e.Graphics.DrawString("N° Articoli : " & FinaltoTot, Font01, Brushes.Black, 600, 1000 + 90)

            e.HasMorePages = False

            'RESET DATI stampa
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1

            ' The paging fields return to the first page and the page count is recomputed as in
            ' Button7, so a later run of the same document, such as printing from the preview,
            ' starts again at row 0.
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
            End If

            RIGHEfatte = 0

        Else
            ' More pages follow; the next call draws the next window of rows.
            e.HasMorePages = True
            NumPagParziale += 1 'Numero Page Parziale - Pagine Parzialmente stampate
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Fonts are created on each page and released here.
        Font01.Dispose()
        font02.Dispose()
        font03.Dispose()
        font04.Dispose()

    End Sub

    ''' <summary>
    ''' Warehouse IDs in the order of ComboBox1's items; "Tutti", after them, has none.
    ''' </summary>
    Dim MAGAZZINO() As Integer

    ''' <summary>
    ''' Fills ComboBox1 with warehouse names sorted by name, and MAGAZZINO with their IDs at the
    ''' same indexes. ReDim to Rows.Count leaves one extra slot, at the index of "Tutti", holding 0.
    ''' "Tutti" is selected at start.
    ''' </summary>
    Private Sub InventarioMagazzini_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        Dim magazzini As DataTable = LeggiRighe(objConnection, "SELECT ID,Nome FROM Magazzino ORDER BY Nome")
        ReDim MAGAZZINO(magazzini.Rows.Count)
        For i As Integer = 0 To magazzini.Rows.Count - 1
            ComboBox1.Items.Add(magazzini.Rows(i)(1))
            MAGAZZINO(i) = magazzini.Rows(i)(0)
        Next
        ComboBox1.Items.Add("Tutti")
        ComboBox1.SelectedIndex = ComboBox1.Items.Count - 1
Errore:
        ' Errore is also reached when nothing failed; Err.Number is then 0 and nothing is
        ' reported.
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' Lists the stock of every item with movements up to the date picked: in one warehouse its loads
    ''' and the moves into it less its unloads and the moves out of it; in "Tutti", loads less unloads.
    ''' The grid's columns are those zInventarioMagazzini fills, shown as their boxes are ticked.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        DataGridView1.Rows.Clear()
        Dim giacenze As DataTable
        ' "Tutti" is matched by its text; typing is blocked, so the text is always one of the
        ' items.
        If ComboBox1.Text = "Tutti" Then
            giacenze = LeggiRighe(objConnection, "SELECT Merce,SUM(IIf(Tipologia='CARICO',Quantita,0))-SUM(IIf(Tipologia='SCARICO',Quantita,0)) FROM Movimenti WHERE Data<=@p0 GROUP BY Merce", DateTimePicker1.Value.Date)
        Else
            Dim m As Integer = MAGAZZINO(ComboBox1.SelectedIndex)
            ' m is passed three times, one value per placeholder in the order they appear, with
            ' the date last.
            giacenze = LeggiRighe(objConnection, "SELECT Merce,SUM(IIf(Tipologia<>'SCARICO' AND Magazzino2=@p0,Quantita,0))-SUM(IIf((Tipologia='SCARICO' AND Magazzino2=@p1) OR (Tipologia='SPOSTAMENTO' AND Magazzino1=@p2),Quantita,0)) FROM Movimenti WHERE Data<=@p3 GROUP BY Merce", m, m, m, DateTimePicker1.Value.Date)
        End If
        Dim totale As Double = 0
        For Each giacenza As DataRow In giacenze.Rows
            ' Each stock row fetches its item by ID; an item found zero times or more than once is
            ' left out of both the grid and the total.
            Dim merce As DataTable = LeggiRighe(objConnection, "SELECT * FROM Merce WHERE ID=@p0", giacenza(0))
            If merce.Rows.Count = 1 Then
                Dim m As DataRow = merce.Rows(0)
                ' Grid layout: 0 item ID, 1 stock, 2-13 item fields 1-12, 14 item fields 13-16
                ' joined, 15 item field 17.
                DataGridView1.Rows.Add(m(0), giacenza(1), m(1), m(2), m(3), m(4), m(5), m(6), m(7), m(8), m(9), m(10), m(11), m(12), m(13).ToString & m(14).ToString & m(15).ToString & m(16).ToString, m(17))
                totale += giacenza(1)
            End If
        Next
        ' totale sums the stock of the listed items; the grid row count is the number of distinct
        ' items.
        Label15.Text = totale & " elementi trovati - Divisi in " & DataGridView1.Rows.Count & " tipologie"
        ' Caselle index c drives grid column c+1; a Nothing entry leaves its column as it is.
        For c As Integer = 1 To 14
            If Caselle()(c) IsNot Nothing Then DataGridView1.Columns(c + 1).Visible = Caselle()(c).Checked
        Next
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Stampa Anteprima Temporanea, paged as zInventarioMagazzini pages it.
        SAllert = 0
        NumeroRighe = DataGridView1.Rows.Count
        ' Same page count as PrintPage recomputes on the last page: 45 rows with SRighe 20 give
        ' Int(1 + 2.25 - 0.01) = 3, exactly 40 give Int(2.99) = 2, and an empty grid still gets
        ' one page for the header and totals.
        NumPagine = If(NumeroRighe = 0, 1, Int(1 + (NumeroRighe / SRighe - 0.01)))
        ' A new dialog is made for each preview and disposed once it closes.
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' Uses the printer chosen through Button2, which stores its name in Principale.TextBox8.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dialogo As New PrintDialog()
        If Principale.TextBox8.Text <> "" Then dialogo.PrinterSettings.PrinterName = Principale.TextBox8.Text
        dialogo.ShowDialog()
        ' The name is stored whichever way the dialog is closed.
        Principale.TextBox8.Text = dialogo.PrinterSettings.PrinterName
    End Sub

    ''' <summary>
    ''' The box of each column of the sheet after the quantity (Nothing: always there), as the print
    ''' reads them: Cod. Esterno and Fornitore both follow CheckBox7.
    ''' </summary>
    Private Function Caselle() As CheckBox()
        ' Index c matches titoli(c) in Button10 and grid column c+1.
        Return {Nothing, CheckBox4, CheckBox5, Nothing, CheckBox2, CheckBox9, CheckBox10, CheckBox11, CheckBox7, CheckBox3, CheckBox12, CheckBox13, CheckBox14, CheckBox6, CheckBox7}
    End Function

    ''' <summary>
    ''' The list written to an Excel sheet beside the program (Inventario_yyyyMMddHHmmss.xls) as
    ''' zInventarioMagazzini writes it: the shop's data on top when Stampa intestazione is ticked, the
    ''' titles, the rows (the ticked columns; codes as text, prices in €), the price totals.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button10.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("L'elenco è vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim ExcelApp As New Microsoft.Office.Interop.Excel.Application
            Dim ExcelBook As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
            Dim ExcelSheet As Microsoft.Office.Interop.Excel.Worksheet = ExcelBook.ActiveSheet
            ' riga is the title row: 2, or 7 when the five header lines fill rows 2 to 6 of column
            ' B.
            Dim riga As Integer = 2
            Dim dati As DataTable = LeggiRighe(objConnection, "SELECT * FROM DatiFatture")
            If CheckBox1.Checked And dati.Rows.Count > 0 Then
                ExcelSheet.Cells(2, 2) = dati.Rows(0)(1).ToString
                ExcelSheet.Cells(3, 2) = "Data " & DateTimePicker1.Value.ToShortDateString
                ExcelSheet.Cells(4, 2) = "Via " & dati.Rows(0)(2).ToString & "N° " & dati.Rows(0)(3).ToString
                ExcelSheet.Cells(5, 2) = dati.Rows(0)(5).ToString & dati.Rows(0)(4).ToString
                ExcelSheet.Cells(6, 2) = "P.iva: " & dati.Rows(0)(7).ToString
                riga = 7
            End If
            Dim titoli As String() = {"Q.tà", "Codice Barre", "Cod Interno", "Descrizione", "Prezzo A", "Cal/Mat/Trat", "Ast/R.B/Cil", "Linea", "Cod Esterno", "Prezzo V", "Pon/dia/i", "Colore", "Tipologia", "Note", "Fornitore"}
            ' A leading apostrophe makes Excel keep the code as text, leading zeros included;
            ' price cells get "€ " before the value.
            Dim prima As String() = {"", "'", "'", "", "€ ", "", "", "", "'", "€ ", "", "", "", "", ""}
            Dim righe As Integer = DataGridView1.RowCount
            For c As Integer = 0 To 14
                ' Titles are written for all 15 columns, values only for ticked columns and for
                ' those with no box.
                ExcelSheet.Cells(riga, c + 1) = titoli(c)
                If Caselle()(c) Is Nothing OrElse Caselle()(c).Checked Then
                    For r As Integer = 0 To righe - 1
                        Dim valore As Object = DataGridView1.Item(c + 1, r).Value
                        ' Data starts at riga+2, leaving one blank row under the titles.
                        ExcelSheet.Cells(riga + 2 + r, c + 1) = If(prima(c) = "", valore, prima(c) & valore)
                    Next
                    If prima(c) = "€ " Then
                        ' Under each price column, "Tot" comes one blank row after the data and
                        ' the sum below it. With riga 2 and 5 rows: data in rows 4-8, "Tot" in row
                        ' 10, sum in row 11. The sum is Val of each price times that row's
                        ' quantity in grid column 1.
                        ExcelSheet.Cells(riga + righe + 3, c + 1) = "Tot"
                        ExcelSheet.Cells(riga + righe + 4, c + 1) = "€ " & Enumerable.Range(0, righe).Sum(Function(r) Val(DataGridView1.Item(c + 1, r).Value) * DataGridView1.Item(1, r).Value)
                    End If
                End If
            Next
            ExcelApp.Columns.AutoFit()
            ' The timestamp in the name keeps each export, down to the second, from overwriting an
            ' earlier one.
            Dim nome As String = "Inventario_" & Now.ToString("yyyyMMddHHmmss") & ".xls"
            ExcelBook.SaveAs(Application.StartupPath & "\" & nome)
            ExcelApp.Quit()
            If MsgBox("Il file " & nome & " è stato salvato" & vbCrLf & "Aprire il file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Process.Start(Application.StartupPath & "\" & nome, "open")
            End If
        Catch ex As Exception
            ' Any failure, whether Excel cannot be started or the save fails, ends here with the
            ' same message.
            MsgBox("Impossibile accedere alle funzioni Excel di Office.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Marking every key as handled limits ComboBox1 to picking from its list.
        e.Handled = True
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Future dates are clamped to today; the reassignment raises ValueChanged again, which
        ' then changes nothing.
        If DateTimePicker1.Value > Date.Today Then DateTimePicker1.Value = Date.Today
    End Sub
End Class
