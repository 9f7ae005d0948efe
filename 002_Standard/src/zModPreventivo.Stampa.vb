' Draws a document titled Preventivo one page at a time from the form's data. Each PrintPage call
' draws a background image and a company header read from the first row of Datipreventivi, with a
' logo if its stored path exists. It then draws the customer and document header from form
' controls and up to 20 item rows of DataGridView1. Paging state lives in form-level fields shared
' between calls: STARTC and ENDC bound the row slice, NumPagParziale and NumPagine count pages,
' NumeroRighe holds the row total and RIGHEfatte the rows drawn so far. On the last page it also
' totals the grid by VAT rate, draws the summary block and resets that state; on other pages it
' requests another page. Errors jump to a shared cleanup that closes database objects, disposes
' fonts, resets paging and appends to Error.log.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Math
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintDocument1 calls this again for as long as HasMorePages is left True, and each call
    ''' continues from the ENDC stored by the previous one.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the On Error GoTo below, errors are skipped, so a failed connection open or a
        ' missing background image does not abort the page.
        On Error Resume Next
        Dim cmdb As New MySqlCommand
        Dim PosTestA, I, RS As Integer
        Dim Rplc, C1 As String
        '------------------------------------------------------------
        'Valorizzo Mysql Connection
        '------------------------------------------------------------
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is closed again at the end of every page, so each page reopens it
            ' here.
            objConnection.Open()
        End If
        cmdb.Connection = objConnection
        PosTestA = 0
        '------------------------------------------------------------
        Dim Rigo As String
        Dim sngPageWidth, sngPageHeight As Single
        Dim Font8, Font10, Font12, Font10Bold, Font16Bold, Font7Bold As Font
        Font8 = New Font("Arial", 8)
        Font10 = New Font("Arial", 10)
        ' Font12 is actually Arial 11 bold, and Font10Bold below is regular Arial 10; go by these
        ' constructors, not the names.
        Font12 = New Font("Arial", 11, FontStyle.Bold)
        Font10Bold = New Font("Arial", 10)
        Font16Bold = New Font("Arial", 16, FontStyle.Bold)
        Font7Bold = New Font("Arial", 7, FontStyle.Bold)
        ' The background is drawn first at 800x1200 so every later string lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here any error jumps to Errore, where the reader, connection and fonts are
        ' released.
        On Error GoTo Errore
        Dim SqlStringB = "Select * FROM Datipreventivi"
        Dim cmd1 = New MySqlCommand(SqlStringB, objConnection)
        ' Only the first row is read; its columns 1 to 9 feed the company lines and column 10
        ' holds the logo path.
        Dim dr = cmd1.ExecuteReader()
        dr.Read()
        Dim Percorrenza As String = dr(10) 'Indirizzo Logo
        ' With a logo the company lines go under it in 7pt bold, 10 units apart from y 111;
        ' without one they take the logo's space in 11pt bold, 25 units apart from y 20.
        If (File.Exists(Percorrenza)) Then
            Dim Logo As Image = Image.FromFile(Percorrenza)
            e.Graphics.DrawImage(Logo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked until disposal, so it is released right after
            ' drawing rather than held across pages.
            Logo.Dispose()
            Rigo = dr(1).ToString ' Descrizione Azienda
            e.Graphics.DrawString(Rigo, Font7Bold, Brushes.Black, 40, 111)
            Rigo = dr(2).ToString & "   N° " & dr(3).ToString    ' Indirizzo
            e.Graphics.DrawString(Rigo, Font7Bold, Brushes.Black, 40, 121)
            Rigo = "CAP " & dr(4).ToString & " - " & dr(5).ToString & " - " & dr(6).ToString ' CAP - Città - Provincia
            e.Graphics.DrawString(Rigo, Font7Bold, Brushes.Black, 40, 131)
            Rigo = "Piva " & dr(7).ToString & " - CF " & dr(8).ToString 'Partita Iva
            e.Graphics.DrawString(Rigo, Font7Bold, Brushes.Black, 40, 141)
            Rigo = dr(9).ToString ' Mail
            e.Graphics.DrawString(Rigo, Font7Bold, Brushes.Black, 40, 151)
        Else
            Rigo = dr(1).ToString ' Descrizione Azienda
            e.Graphics.DrawString(Rigo, Font12, Brushes.Black, 40, 20)
            Rigo = dr(2).ToString & "   N° " & dr(3).ToString  ' Indirizzo
            e.Graphics.DrawString(Rigo, Font12, Brushes.Black, 40, 45)
            Rigo = "CAP " & dr(4).ToString & " - " & dr(5).ToString & " - " & dr(6).ToString ' CAP - Città - Provincia
            e.Graphics.DrawString(Rigo, Font12, Brushes.Black, 40, 70)
            Rigo = "Piva " & dr(7).ToString & " - CF " & dr(8).ToString 'Partita Iva
            e.Graphics.DrawString(Rigo, Font12, Brushes.Black, 40, 95)
            Rigo = dr(9).ToString ' Mail
            e.Graphics.DrawString(Rigo, Font12, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before anything else can use the connection, because a MySQL
        ' connection allows only one open reader.
        dr.Close()

        ' The customer block is drawn from the form's text boxes at x 450, above the document
        ' header row at y 175.
        Rigo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 450, 40)
        Rigo = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 450, 60)
        Rigo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 450, 80)
        Rigo = TextBox8.Text
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 505, 175)

        Rigo = TextBox9.Text
        e.Graphics.DrawString(Rigo, Font8, Brushes.Black, 640, 175)

        Dim edata As Date
        ' The date is assembled as day/month/year text and converted to Date under the current
        ' culture; text that does not convert raises an error handled at Errore.
        edata = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Rigo = "Preventivo"
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 40, 175)
        Rigo = ComboBox7.Text 'numPreventivo
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 210, 175)
        Rigo = edata
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 280, 175)
        ' Page counter shown as current/total, for example 2/3.
        Rigo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 375, 175)

        Rigo = ComboBox4.Text ' Intestazione 
        e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            Rigo = "Validità " & TextBox23.Text
            e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 40, 205)
        End If
        If ComboBox6.Visible = True Then
            Rigo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Rigo, Font10, Brushes.Black, 40, 963)
        End If
        ' Example with 45 rows: NumPagine is 3, so page 1 takes rows 0 to 19, page 2 rows 20 to
        ' 39, and page 3, the last one, rows 40 to 44 because ENDC becomes NumeroRighe.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        '*********** Colonne
        For i = STARTC To ENDC - 1
            ' RIGHEfatte only grows, so this keeps any row index past the known row count from
            ' being drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Y restarts at 280 on each page: on page 2, row 25 lands at 280 + 625 - 500 =
                ' 405, the sixth slot. X moves left 5 units per character of cell 1 so the text
                ' roughly ends near 460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, Font10, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, Font10, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Font10, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Exactly one comma means the value already has decimals, so it is printed as is
                ' and shifted 20 right; otherwise ",00" is appended, turning "12" into "12,00".
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    PosTestA = 20
                    C1 = ""
                Else
                    PosTestA = 0
                    C1 = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & C1, Font10, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + PosTestA, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    PosTestA = 20
                    C1 = ""
                Else
                    PosTestA = 0
                    C1 = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & C1, Font10, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + PosTestA, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                RIGHEfatte = i + 1
            End If
        Next

        '*********************** Totali Pagina ******************
        If NumPagParziale >= NumPagine Then
            ' The totals block is drawn only on the last page, after all item rows have been
            ' placed.
            Dim BaseImp1, BaseImp2, BaseImp3, BaseImp4, Iva1, IvaTot1, Iva2, IvaTot2, Iva3, IvaTot3, Iva4, IvaTot4, Imp1, Imp2, Imp3, Imp4, TotImp1, TotImp2, TotImp3, TOTomem, BaseImp1S, BaseImp2S, BaseImp3S, BaseImp4S As Double
            Dim SRigImp, SRigIva, Simbolo As String
            BaseImp1 = 0
            BaseImp2 = 0
            BaseImp3 = 0
            BaseImp4 = 0
            Iva1 = 0
            IvaTot1 = 0
            Iva2 = 0
            IvaTot2 = 0
            Iva3 = 0
            IvaTot3 = 0
            Iva4 = 0
            IvaTot4 = 0
            TOTomem = 0
            BaseImp1S = 0
            BaseImp2S = 0
            BaseImp3S = 0
            BaseImp4S = 0
            SRigImp = ""
            SRigIva = ""
            ' Every row of DataGridView1 is summed, not just this page's slice, grouping cell 5
            ' and cell 7 by the rate text in cell 6.
            For i = 0 To DataGridView1.RowCount - 1
                ' A row whose rate text matches none of FIVA1 to FIVA4 adds to no group; its cell
                ' 7 enters TOTomem here but drops out when TOTomem is recomputed after the loop.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        BaseImp1 += DataGridView1.Rows(i).Cells(5).Value
                        BaseImp1S += DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA2
                        BaseImp2 += DataGridView1.Rows(i).Cells(5).Value
                        BaseImp2S += DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        BaseImp3 += DataGridView1.Rows(i).Cells(5).Value
                        BaseImp3S += DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        BaseImp4 += DataGridView1.Rows(i).Cells(5).Value
                        BaseImp4S += DataGridView1.Rows(i).Cells(7).Value
                End Select
                TOTomem += DataGridView1.Rows(i).Cells(7).Value
                ' On the last page ENDC equals NumeroRighe, so this fires once at the final row,
                ' when the four group sums are complete.
                If i = ENDC - 1 Then
                    Dim StJust As String
                    ' StJust keeps the integer part, the comma and one decimal, for example "12,3"
                    ' from "12,34"; its length drives the x offset of the amount.
                    StJust = BaseImp1.ToString.Substring(0, BaseImp1.ToString.IndexOf(",") + 2)
                    ' These checks rely on Double.ToString using a comma decimal separator. "12,5"
                    ' gets "0" appended, giving "12,50", and a value with no comma gets ",00".
                    If UBound(Split(BaseImp1, ",")) = 1 Then
                        If BaseImp1.ToString.LastIndexOf(",") = BaseImp1.ToString.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust.LastIndexOf(",") = StJust.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    ' The first rate row carries the exemption text from ComboBox6, and its VAT is
                    ' always printed as zero.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Font10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(BaseImp1 & C1, Font10, Brushes.Black, 210 - Int(StJust.ToString.Length * 5) + PosTestA, 873)
                    PosTestA = 0
                    ' The text "0,00" converts to the Double 0 under the current culture, so the
                    ' string drawn next is "0" followed by ",00".
                    IvaTot1 = "0,00"
                    e.Graphics.DrawString(CStr(IvaTot1) & ",00", Font10, Brushes.Black, 300 - Int(CStr(IvaTot1).ToString.Length * 5) + PosTestA, 873)

                    '----
                    StJust = BaseImp2.ToString.Substring(0, BaseImp2.ToString.IndexOf(",") + 2)
                    If UBound(Split(BaseImp2, ",")) = 1 Then
                        If BaseImp2.ToString.LastIndexOf(",") = BaseImp2.ToString.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust.LastIndexOf(",") = StJust.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Font10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(BaseImp2 & C1, Font10, Brushes.Black, 210 - Int(StJust.ToString.Length * 5) + PosTestA, 895)

                    ' VAT is charged on the group base minus its cell 7 sum, for example (200 -
                    ' 50) / 100 * 22 = 33, rounded to two decimals with halves away from zero.
                    IvaTot2 = (BaseImp2 - BaseImp2S) / 100 * FIVA2
                    IvaTot2 = Round(IvaTot2, 2, MidpointRounding.AwayFromZero)
                    Dim StJust1 = CStr(IvaTot2).ToString.Substring(0, CStr(IvaTot2).ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(IvaTot2), ",")) = 1 Then
                        If StJust1.LastIndexOf(",") = StJust1.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust1.LastIndexOf(",") = StJust1.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(CStr(IvaTot2) & C1, Font10, Brushes.Black, 300 - Int(StJust1.ToString.Length * 5) + PosTestA, 895)
                    '----
                    StJust = BaseImp3.ToString.Substring(0, BaseImp3.ToString.IndexOf(",") + 2)
                    If UBound(Split(BaseImp3, ",")) = 1 Then
                        If BaseImp3.ToString.LastIndexOf(",") = BaseImp3.ToString.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust.LastIndexOf(",") = StJust.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Font10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(BaseImp3 & C1, Font10, Brushes.Black, 210 - Int(StJust.ToString.Length * 5) + PosTestA, 917)

                    IvaTot3 = (BaseImp3 - BaseImp3S) / 100 * FIVA3
                    IvaTot3 = Round(IvaTot3, 2, MidpointRounding.AwayFromZero)
                    Dim StJust2 = CStr(IvaTot3).ToString.Substring(0, CStr(IvaTot3).ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(IvaTot3), ",")) = 1 Then
                        If StJust2.LastIndexOf(",") = StJust2.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust2.LastIndexOf(",") = StJust2.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(CStr(IvaTot3) & C1, Font10, Brushes.Black, 300 - Int(StJust2.ToString.Length * 5) + PosTestA, 917)
                    '--------------------------
                    StJust = BaseImp4.ToString.Substring(0, BaseImp4.ToString.IndexOf(",") + 2)
                    ' Splitting StJust rather than BaseImp4 gives the same result, since StJust
                    ' keeps the comma whenever the full value has one.
                    If UBound(Split(StJust, ",")) = 1 Then
                        If BaseImp4.ToString.LastIndexOf(",") = BaseImp4.ToString.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust.LastIndexOf(",") = StJust.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Font10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(BaseImp4 & C1, Font10, Brushes.Black, 210 - Int(StJust.ToString.Length * 5) + PosTestA, 939)

                    IvaTot4 = (BaseImp4 - BaseImp4S) / 100 * FIVA4
                    IvaTot4 = Round(IvaTot4, 2, MidpointRounding.AwayFromZero)
                    Dim StJust3 = CStr(IvaTot4).ToString.Substring(0, CStr(IvaTot4).ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(IvaTot4), ",")) = 1 Then
                        If StJust3.LastIndexOf(",") = StJust3.Length - 2 Then
                            PosTestA = 10
                            C1 = "0"
                        ElseIf StJust3.LastIndexOf(",") = StJust3.Length - 1 Then
                            PosTestA = 20
                            C1 = "00"
                        Else
                            C1 = ""
                        End If
                    Else
                        PosTestA = 0
                        C1 = ",00"
                    End If
                    e.Graphics.DrawString(CStr(IvaTot4) & C1, Font10, Brushes.Black, 300 - Int(StJust3.ToString.Length * 5) + PosTestA, 939)
                End If
            Next
            ' The cell 7 total is rebuilt from the four groups only, replacing the running sum
            ' kept in the loop.
            TOTomem = BaseImp1S + BaseImp2S + BaseImp3S + BaseImp4S
            Dim Just7 As String
            Just7 = TOTomem.ToString.Substring(0, TOTomem.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTomem, ",")) = 1 Then
                If TOTomem.ToString.LastIndexOf(",") = TOTomem.ToString.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf Just7.LastIndexOf(",") = Just7.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TOTomem & C1, Font10, Brushes.Black, 250 - Int(Just7.ToString.Length * 5) + PosTestA, 807)

            ' The taxable total is the sum of the four group bases from cell 5, drawn at y 807
            ' next to the cell 7 total.
            Dim TotImpT As Object = (BaseImp1 + BaseImp2 + BaseImp3 + BaseImp4)
            SRigImp = TotImpT.ToString.Substring(0, TotImpT.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImpT, ",")) = 1 Then
                If TotImpT.ToString.LastIndexOf(",") = TotImpT.ToString.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf SRigImp.LastIndexOf(",") = SRigImp.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TotImpT & C1, Font10, Brushes.Black, 90 - Int(SRigImp.ToString.Length * 5) + PosTestA, 807)
            Dim Ivadfd As Double
            ' Empty boxes count as 0, and "* 1" forces the text to a number. Example: bases 1000,
            ' cell 7 total 100 and TextBox15 "40" with the others empty give 940.
            Ivadfd = (TotImpT - TOTomem) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            SRigIva = Ivadfd.ToString.Substring(0, Ivadfd.ToString.IndexOf(",") + 2)
            If UBound(Split(Ivadfd, ",")) = 1 Then
                If Ivadfd.ToString.LastIndexOf(",") = Ivadfd.ToString.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf SRigIva.LastIndexOf(",") = SRigIva.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(Ivadfd & C1, Font10, Brushes.Black, 700 - Int(Ivadfd.ToString.Length * 5) + PosTestA, 807)
            Dim IVATot As Double
            ' IvaTot1 is always 0, so the VAT total comes from the second, third and fourth rates
            ' only.
            IVATot = IvaTot1 + IvaTot2 + IvaTot3 + IvaTot4
            Dim StJust7 As String
            StJust7 = IVATot.ToString.Substring(0, IVATot.ToString.IndexOf(",") + 2)
            If UBound(Split(IVATot, ",")) = 1 Then
                If IVATot.ToString.LastIndexOf(",") = IVATot.ToString.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf StJust7.LastIndexOf(",") = StJust7.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(IVATot & C1, Font10, Brushes.Black, 595 - Int(StJust7.ToString.Length * 5) + PosTestA, 840)

            Dim TotDoc As Object
            TotDoc = Ivadfd + IVATot
            ' The printed document total is taken from column 1, row 0 of DataGridView3, replacing
            ' the sum computed on the line above.
            TotDoc = DataGridView3.Item(1, 0).Value
            If UBound(Split(TotDoc, ",")) = 1 Then
                PosTestA = 20
                C1 = ""
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TotDoc & C1, Font10, Brushes.Black, 700 - Int(TotDoc.ToString.Length * 5) + PosTestA, 840)
            '**** Cass Previdenziale **********

            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & C1, Font10, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & C1, Font10, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    PosTestA = 10
                    C1 = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    PosTestA = 20
                    C1 = "00"
                Else
                    C1 = ""
                End If
            Else
                PosTestA = 0
                C1 = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & C1, Font10, Brushes.Black, 430, 840)

            ' The last page ends the job, and the shared paging fields return to their starting
            ' values so the next print or preview begins again at row 0 on page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = Me.DataGridView1.Rows.Count
            ' Int(1 + rows / 20 - 0.01) rounds up to whole pages of 20: 20 rows give 1 page and 21
            ' rows give 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Not the last page yet: the next PrintPage call continues from the ENDC left by this
            ' one.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The normal path also falls through this label, so the cleanup below runs after both success and
' error; Err.Number tells them apart.
Errore:
        ' dr is still Nothing if the error happened before the query ran, hence the check before
        ' closing it.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Font8.Dispose()
        Font10.Dispose()
        Font12.Dispose()
        Font10Bold.Dispose()
        Font16Bold.Dispose()
        Font7Bold.Dispose()
        ' On error the paging fields are reset so a new attempt starts from the first row, then
        ' the user is told and the error is logged.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = Me.DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each failure appends one line to Error.log in the application folder, with
            ' day/month/year, hour:minute, error number, Erl, form name and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & CStr(System.DateTime.Now.Hour) & ":" & CStr(System.DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' Success path: the cleanup has already run, so the handler just exits.
            Return
        End If
    End Sub
End Class
