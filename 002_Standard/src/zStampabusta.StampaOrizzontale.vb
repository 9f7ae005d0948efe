' Draws one printed page for PrintDocument2 as a single 500-unit-wide form whose every X
' coordinate is shifted right by valore. The sections run top to bottom: a header from
' DatiFatture, name and address from Anagrafica, axis diagrams and SPH/CYL/ASS grids from Visite,
' lens rows from DettaglioLenteDX/SX, a frame line from montature, a price block from text boxes,
' and a date footer. For each section a form CheckBox decides whether values are fetched and
' printed or blank underscore lines are drawn instead. All queries run in sequence on the form's
' shared objConnection and reuse one reader variable, so each reader is closed before the next
' ExecuteReader.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class zStampabusta
    Inherits Form

    ''' <summary>
    ''' e.HasMorePages is never set, so it keeps its default of False and printing stops after this
    ''' single page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Any runtime error makes execution resume at the next statement, so a missing row, a null
        ' field or non-numeric text leaves that item undrawn or drawn from stale values while the
        ' rest of the page still prints.
        On Error Resume Next

        Dim ComandoSql As String
        Dim x As MySqlDataReader
        Dim comando As MySqlCommand


        ' The connection is opened on demand and left open afterwards for the form's other code.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The fonts are created for each page and disposed together at the end of the method.
        Dim fontTitoli As New Font("Arial", 8)
        Dim fontsottotitoli As New Font("Arial", 11, FontStyle.Bold)
        Dim fontnormale As New Font("Arial", 10)
        Dim fontGrande As New Font("Arial", 16, FontStyle.Bold)
        Dim fontPiccolo As New Font("Arial", 7, FontStyle.Bold)
        Dim righe() As String
        Dim contatore1 As Integer
        Dim Riga As String = ""

        Dim testo As String
        ' Every drawing X coordinate adds this offset of 310, which moves the layout's 0..500
        ' range to 310..810 on the page.
        Dim valore As Integer = 310
        Dim varTrattamentoDx As Integer = 0
        ' The gray lines at x 310 and x 810 and across at y 775 mark the edges of the printed
        ' area.
        e.Graphics.DrawLine(Pens.Gray, valore, 0, valore, 1200)
        e.Graphics.DrawLine(Pens.Gray, 500 + valore, 0, 500 + valore, 1200)
        e.Graphics.DrawLine(Pens.Gray, 0, 775, 1500, 775)

        ' Box from x 50 to 450 and y 90 to 160 around the name, address and city lines drawn later
        ' at y 100, 120 and 140.
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 90, 450 + valore, 90)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 160, 450 + valore, 160)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 90, 50 + valore, 160)
        e.Graphics.DrawLine(Pens.Black, 450 + valore, 90, 450 + valore, 160)
        ' Each grid has three columns 63 units wide and three 25-unit rows from y 340 to 415. The
        ' left grid (x 50..240) receives the D values and the right grid (x 260..450) the S
        ' values.
        e.Graphics.DrawString("  SPH        CYL        ASS", fontsottotitoli, Brushes.Black, 50 + valore, 315)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 340, 240 + valore, 340)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 365, 240 + valore, 365)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 390, 240 + valore, 390)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 415, 240 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 50 + valore, 340, 50 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 113 + valore, 340, 113 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 176 + valore, 340, 176 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 240 + valore, 340, 240 + valore, 415)

        e.Graphics.DrawString("  SPH        CYL        ASS", fontsottotitoli, Brushes.Black, 260 + valore, 315)
        e.Graphics.DrawLine(Pens.Black, 260 + valore, 340, 450 + valore, 340)
        e.Graphics.DrawLine(Pens.Black, 260 + valore, 365, 450 + valore, 365)
        e.Graphics.DrawLine(Pens.Black, 260 + valore, 390, 450 + valore, 390)
        e.Graphics.DrawLine(Pens.Black, 260 + valore, 415, 450 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 260 + valore, 340, 260 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 323 + valore, 340, 323 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 386 + valore, 340, 386 + valore, 415)
        e.Graphics.DrawLine(Pens.Black, 450 + valore, 340, 450 + valore, 415)
        ' The L, M and V row labels sit in the 20-unit gap between the two grids, at the rows
        ' whose values are printed at y 345, 370 and 395.
        e.Graphics.DrawString("L", fontsottotitoli, Brushes.Black, 242 + valore, 345)
        e.Graphics.DrawString("M", fontsottotitoli, Brushes.Black, 242 + valore, 370)
        e.Graphics.DrawString("V", fontsottotitoli, Brushes.Black, 242 + valore, 395)
        Dim totRighe As Integer
        ' The row count is read first, so the header is drawn only when DatiFatture has at least
        ' one row.
        ComandoSql = "Select count(*) FROM DatiFatture"
        comando = New MySqlCommand(ComandoSql, objConnection)
        x = comando.ExecuteReader

        x.Read()
        totRighe = x(0)
        x.Close()
        If totRighe > 0 Then
            ComandoSql = "Select * FROM DatiFatture"
            comando = New MySqlCommand(ComandoSql, objConnection)
            x = comando.ExecuteReader

            ' Only the first row is used, and its fields are read by ordinal: 10 is an image path,
            ' 1 is the first header line, and 2, 3 and 5 are joined around " N° " for the second.
            x.Read()
            Dim strLogoOttico As String = x(10)
            ' With an image, the 100x50 picture fills x 50..150 and both header lines move to x
            ' 155 in the 8-point font. Without one, the lines start at x 50 in the bold 11-point
            ' font.
            If File.Exists(strLogoOttico) = True Then
                'se il logo esiste 
                Dim imgLogo As Image = Image.FromFile(strLogoOttico)
                e.Graphics.DrawImage(imgLogo, 50 + valore, 35, 100, 50)
                ' Image.FromFile keeps the file open until the image is disposed, so it is
                ' released as soon as it has been drawn.
                imgLogo.Dispose()


                testo = x(1).ToString()
                e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 155 + valore, 35)

                testo = x(2).ToString() _
                & " N° " _
                & x(3).ToString() _
                & " " _
                & x(5).ToString()
                e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 155 + valore, 55)
                x.Close()
            Else
                testo = x(1).ToString()
                e.Graphics.DrawString(testo, fontsottotitoli, Brushes.Black, 50 + valore, 35)

                testo = x(2).ToString() _
                & " N° " _
                & x(3).ToString() _
                & " " _
                & x(5).ToString()
                e.Graphics.DrawString(testo, fontsottotitoli, Brushes.Black, 50 + valore, 55)
                x.Close()
            End If
        End If

        Dim ID As Integer
        ' The printed details come from the Anagrafica row whose ID is typed in TextBox1. When the
        ' box is unchecked or the ID is 0, blank underscore lines are printed instead.
        If CheckBox1.Checked = True And TextBox1.Text <> 0 Then

            ID = TextBox1.Text
            ComandoSql = "SELECT * FROM Anagrafica WHERE ID=" & ID & ""
            comando = New MySqlCommand(ComandoSql, objConnection)
            x = comando.ExecuteReader
            x.Read()
            ' Fields are taken by ordinal: 2 and 3 form the name, 9 the street number after 8, 7
            ' the city with field 31 in parentheses, and 20 follows "TEL:".
            testo = "Signor: " _
                    & x(2).ToString _
                    & " " _
                    & x(3).ToString() _
                    & ""
            e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 60 + valore, 100)
            testo = "Indirizzo: Via " _
                    & x(8).ToString _
                    & " N°" _
                    & x(9).ToString _
                    & " - " _
                    & x(7).ToString _
                    & " (" _
                    & x(31).ToString _
                    & ")"

            e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 60 + valore, 120)
            testo = "Città:" _
              & x(7).ToString _
              & " (" _
              & x(31).ToString _
              & ")    TEL:" _
              & x(20).ToString
            e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 60 + valore, 140)
            x.Close()
        Else
            ' The blank variant has only two lines, so nothing is printed at y 140.
            testo = "Signor:__________________________________________________"
            e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 60 + valore, 100)
            testo = "Indirizzo:_______________________________________________"
            e.Graphics.DrawString(testo, fontTitoli, Brushes.Black, 60 + valore, 120)
        End If

        Dim contaRighe As Integer
        If CheckBox2.Checked = True Then
            ' The two images from zSchedaCliente are drawn as 195x105 backgrounds at x 55..250 and
            ' x 260..455, y 170..275. The axis lines drawn below pivot on their bottom-center
            ' points (154,267) and (359,267).
            e.Graphics.DrawImage(zSchedaCliente.PictureBox6.Image, 55 + valore, 170, 195, 105)
            e.Graphics.DrawImage(zSchedaCliente.PictureBox7.Image, 260 + valore, 170, 195, 105)
            ' TextBox2 supplies the Visite ID. When no row matches, load becomes True and every
            ' prescription field is printed blank.
            ComandoSql = "Select count(*) FROM Visite WHERE ID=@ID"
            comando = New MySqlCommand(ComandoSql, objConnection)
            comando.Parameters.AddWithValue("@ID", TextBox2.Text)
            x = comando.ExecuteReader

            x.Read()
            contaRighe = x(0)
            x.Close()
            Dim load As Boolean
            If contaRighe > 0 Then
                ' The column order is fixed and the reads below depend on it. Ordinals 0-8 are the
                ' D values (L, M, V, three each), 9-17 the S values, 18-23 the DI values, and
                ' 24-25 OSX and OSY.
                ComandoSql = "Select "
                ComandoSql = ComandoSql & "SferaDL,CilindroDL,AsseDL,"
                ComandoSql = ComandoSql & "SferaDM,CilindroDM,AsseDM,"
                ComandoSql = ComandoSql & "SferaDV,CilindroDV,AsseDV,"
                ComandoSql = ComandoSql & "SferaSL,CilindroSL,AsseSL,"
                ComandoSql = ComandoSql & "SferaSM,CilindroSM,AsseSM,"
                ComandoSql = ComandoSql & "SferaSV,CilindroSV,AsseSV,"
                ComandoSql = ComandoSql & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "

                ComandoSql = ComandoSql & "FROM Visite WHERE ID=@ID"

                comando = New MySqlCommand(ComandoSql, objConnection)
                comando.Parameters.AddWithValue("@ID", TextBox2.Text)
                x = comando.ExecuteReader

                x.Read()
            Else
                load = True
            End If
            Dim AsseDx, AsseSx As Double
            Dim SferaDL, CilindroDL, AsseDL, SferaDM, CilindroDM, AsseDM, SferaDV, CilindroDV, AsseDV As String
            Dim SferaSL, CilindroSL, AsseSL, SferaSM, CilindroSM, AsseSM, SferaSV, CilindroSV, AsseSV As String
            Dim DIDL, DIDM, DIDV, DISL, DISM, DISV As String
            Dim OSX, OSY As Integer

            ' The right axis is the first non-zero value among AsseDL, AsseDM and AsseDV (ordinals
            ' 2, 5, 8). For example, DL 0 and DM 90 give 90, and all zero gives 0.
            If load = False Then
                If x(2).ToString() = 0 Then
                    If x(5).ToString() = 0 Then
                        If x(8).ToString() = 0 Then
                            AsseDx = 0
                        Else
                            AsseDx = x(8).ToString()
                        End If
                    Else
                        AsseDx = x(5).ToString()
                    End If
                Else
                    AsseDx = x(2).ToString()
                End If

                ' The left axis is chosen in the same order from ordinals 11, 14 and 17.
                If x(11).ToString() = 0 Then
                    If x(14).ToString() = 0 Then
                        If x(17).ToString() = 0 Then
                            AsseSx = 0
                        Else
                            AsseSx = x(17).ToString()
                        End If
                    Else
                        AsseSx = x(14).ToString()
                    End If
                Else
                    AsseSx = x(11).ToString()
                End If


                SferaDL = x(0)
                CilindroDL = x(1)
                AsseDL = x(2)
                SferaDM = x(3)
                CilindroDM = x(4)
                AsseDM = x(5)
                SferaDV = x(6)
                CilindroDV = x(7)
                AsseDV = x(8)
                SferaSL = x(9)
                CilindroSL = x(10)
                AsseSL = x(11)
                SferaSM = x(12)
                CilindroSM = x(13)
                AsseSM = x(14)
                SferaSV = x(15)
                CilindroSV = x(16)
                AsseSV = x(17)
                DIDL = x(18)
                DIDM = x(19)
                DIDV = x(20)
                DISL = x(21)
                DISM = x(22)
                DISV = x(23)
                ' OSX and OSY are later compared with the unscaled endpoint of the left axis to
                ' choose between the TABO and Inter. labels.
                OSX = x(24)
                OSY = x(25)
                x.Close()

            Else
                ' With no visit row every text is empty, and OSX/OSY stay at 0.
                AsseDx = 0
                AsseSx = 0
                SferaDL = ""
                CilindroDL = ""
                AsseDL = ""
                SferaDM = ""
                CilindroDM = ""
                AsseDM = ""
                SferaDV = ""
                CilindroDV = ""
                AsseDV = ""
                SferaSL = ""
                CilindroSL = ""
                AsseSL = ""
                SferaSM = ""
                CilindroSM = ""
                AsseSM = ""
                SferaSV = ""
                CilindroSV = ""
                AsseSV = ""
                DIDL = ""
                DIDM = ""
                DIDV = ""
                DISL = ""
                DISM = ""
                DISV = ""
            End If

            Dim Seno1, Coseno1, Coseno2 As Object
            ' The axis in degrees becomes radians, and the endpoint is placed on a half-ellipse
            ' above the pivot, so 0° points right, 90° points up and 180° points left.
            Seno1 = Math.Sin((Math.PI * (AsseDx) / 180))
            Coseno1 = Math.Cos((Math.PI * (AsseDx) / 180))
            Coseno2 = Math.Cos(Math.PI / 2)
            Dim AssDXX, AssDXY, AssSXX, AssSXY As Integer
            ' The raw point (83 + 80·cos, 88 − 88·sin) is truncated, scaled by 1.19 and 1.1, and
            ' moved onto the image. For 45°: Int(139.57)=139 → 139×1.19+55 ≈ 220, and
            ' Int(25.78)=25 → 25×1.1+170 ≈ 198, so the line runs from (154,267) to (220,198).
            AssDXX = Int(83 + (Coseno1 * 80)) * 1.19 + 55
            AssDXY = Int(88 - (Seno1 * 88)) * 1.1 + 170
            ' An axis of 0 collapses the line to the pivot point, so no visible line is drawn.
            If AsseDx = 0 Then
                AssDXX = 154
                AssDXY = 267
            End If
            e.Graphics.DrawLine(Pens.Blue, 154 + valore, 267, AssDXX + valore, AssDXY)
            Seno1 = Math.Sin((Math.PI * (AsseSx) / 180))
            Coseno1 = Math.Cos((Math.PI * (AsseSx) / 180))
            Coseno2 = Math.Cos(Math.PI / 2)
            ' The raw point is compared with OSX/OSY before any scaling, and an axis of 0 uses the
            ' raw pivot (83,88). A match prints TABO and sets Riga to "T"; any other value prints
            ' Inter. and sets Riga to "I". Riga decides how the left line is drawn below.
            If AsseSx = 0 Then
                AssSXX = 83
                AssSXY = 88
                If AssSXX = OSX And AssSXY = OSY Then  'Tabo
                    e.Graphics.DrawString(" TABO ", fontsottotitoli, Brushes.Black, 225 + valore, 170)
                    Riga = "T"
                Else 'Intervento
                    e.Graphics.DrawString("Inter.", fontsottotitoli, Brushes.Black, 225 + valore, 170)
                    Riga = "I"
                End If
            Else
                AssSXX = ((83 + ((Coseno1 * 80))))
                AssSXY = ((88 - ((Seno1 * 88))))
                If AssSXX = OSX And AssSXY = OSY Then  'Tabo
                    e.Graphics.DrawString(" TABO ", fontsottotitoli, Brushes.Black, 225 + valore, 170)
                    Riga = "T"
                Else 'Intervento
                    e.Graphics.DrawString("Inter.", fontsottotitoli, Brushes.Black, 225 + valore, 170)
                    Riga = "I"
                End If
            End If

            AssSXX = Int(83 + (Coseno1 * 80)) * 1.19 + 260
            AssSXY = Int(88 - (Seno1 * 88)) * 1.1 + 170
            ' For "I" the left axis is mirrored: 180 − AsseSx with the cosine negated, while the
            ' sine stays the same. For example, 30° becomes 150°: x = Int(13.72)=13 → 13×1.19+260
            ' ≈ 275, y ≈ 218, so the line leans up-left instead of up-right to (441,218).
            If Riga = "I" Then
                AsseSx = 180 - AsseSx
                Coseno1 = Coseno1 * -1
                ' An original axis of 0 becomes 180 after mirroring and is collapsed to the pivot,
                ' the same as 0 in the "T" branch.
                If AsseSx = 180 Then
                    AssSXX = 359
                    AssSXY = 267
                Else
                    AssSXX = Int(83 + (Coseno1 * 80)) * 1.19 + 260
                    AssSXY = Int(88 - (Seno1 * 88)) * 1.1 + 170
                End If
            Else
                If AsseSx = 0 Then
                    AssSXX = 359
                    AssSXY = 267
                Else
                    AssSXX = Int(83 + (Coseno1 * 80)) * 1.19 + 260
                    AssSXY = Int(88 - (Seno1 * 88)) * 1.1 + 170
                End If
            End If

            ' The left line pivots on (359,267), the bottom center of the second image, which is
            ' the scaled position of the raw pivot (83,88).
            e.Graphics.DrawLine(Pens.Blue, 359 + valore, 267, AssSXX + valore, AssSXY)

            ' Values are right-aligned by hand: 10 units per character are subtracted from each
            ' column's anchor (120/180/230 left, 330/390/440 right). For example, "-1,25" starts
            ' at 120−50+310 = 380.
            e.Graphics.DrawString(SferaDL, fontTitoli, Brushes.Black, 120 - (SferaDL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(CilindroDL, fontTitoli, Brushes.Black, 180 - (CilindroDL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(AsseDL, fontTitoli, Brushes.Black, 230 - (AsseDL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(SferaDM, fontTitoli, Brushes.Black, 120 - (SferaDM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(CilindroDM, fontTitoli, Brushes.Black, 180 - (CilindroDM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(AsseDM, fontTitoli, Brushes.Black, 230 - (AsseDM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(SferaDV, fontTitoli, Brushes.Black, 120 - (SferaDV.ToString.Length * 10) + valore, 395)
            e.Graphics.DrawString(CilindroDV, fontTitoli, Brushes.Black, 180 - (CilindroDV.ToString.Length * 10) + valore, 395)
            e.Graphics.DrawString(AsseDV, fontTitoli, Brushes.Black, 230 - (AsseDV.ToString.Length * 10) + valore, 395)
            e.Graphics.DrawString(SferaSL, fontTitoli, Brushes.Black, 330 - (SferaSL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(CilindroSL, fontTitoli, Brushes.Black, 390 - (CilindroSL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(AsseSL, fontTitoli, Brushes.Black, 440 - (AsseSL.ToString.Length * 10) + valore, 345)
            e.Graphics.DrawString(SferaSM, fontTitoli, Brushes.Black, 330 - (SferaSM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(CilindroSM, fontTitoli, Brushes.Black, 390 - (CilindroSM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(AsseSM, fontTitoli, Brushes.Black, 440 - (AsseSM.ToString.Length * 10) + valore, 370)
            e.Graphics.DrawString(SferaSV, fontTitoli, Brushes.Black, 330 - (SferaSV.ToString.Length * 10) + valore, 395)
            e.Graphics.DrawString(CilindroSV, fontTitoli, Brushes.Black, 390 - (CilindroSV.ToString.Length * 10) + valore, 395)
            e.Graphics.DrawString(AsseSV, fontTitoli, Brushes.Black, 440 - (AsseSV.ToString.Length * 10) + valore, 395)
            ' In the four cases, whichever of the DX and SX values is empty is printed as "____".
            ' The L pair goes at x 50 and the V pair at x 260, both on y 280.
            If DIDL <> "" And DISL <> "" Then
                e.Graphics.DrawString("DI (L) DX:" & DIDL & " ; SX:" & DISL, fontsottotitoli, Brushes.Black, 50 + valore, 280)
            End If
            If DIDL = "" And DISL <> "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:" & DISL, fontsottotitoli, Brushes.Black, 50 + valore, 280)
            End If
            If DIDL <> "" And DISL = "" Then
                e.Graphics.DrawString("DI (L) DX:" & DIDL & " ; SX:____", fontsottotitoli, Brushes.Black, 50 + valore, 280)
            End If
            If DIDL = "" And DISL = "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:____", fontsottotitoli, Brushes.Black, 50 + valore, 280)
            End If

            If DIDV <> "" And DISV <> "" Then
                e.Graphics.DrawString("DI (V) DX:" & DIDV & " ; SX:" & DISV, fontsottotitoli, Brushes.Black, 260 + valore, 280)
            End If
            If DIDV = "" And DISV <> "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:" & DISV, fontsottotitoli, Brushes.Black, 260 + valore, 280)
            End If
            If DIDV <> "" And DISV = "" Then
                e.Graphics.DrawString("DI (V) DX:" & DIDV & " ; SX:____", fontsottotitoli, Brushes.Black, 260 + valore, 280)
            End If
            If DIDV = "" And DISV = "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:____", fontsottotitoli, Brushes.Black, 260 + valore, 280)
            End If

        Else
            ' Without visit data, only the background images, blank DI lines and a combined
            ' Inter./TABO placeholder are drawn, with no axis lines.
            e.Graphics.DrawImage(zSchedaCliente.PictureBox6.Image, 55 + valore, 170, 195, 105)
            e.Graphics.DrawImage(zSchedaCliente.PictureBox7.Image, 260 + valore, 170, 195, 105)
            e.Graphics.DrawString("DI (L) DX:____ ; SX:____", fontsottotitoli, Brushes.Black, 50 + valore, 280)
            e.Graphics.DrawString("DI (V) DX:____ ; SX:____", fontsottotitoli, Brushes.Black, 260 + valore, 280)
            e.Graphics.DrawString("Inter./TABO", fontsottotitoli, Brushes.Black, 210 + valore, 170)
        End If


        e.Graphics.DrawString("Istruzioni per il laboratorio", fontsottotitoli, Brushes.Black, 160 + valore, 430)

        Dim MotturaTipoTesto As String
        ' The DettaglioLenteDX row is looked up by the Lente key in TextBox4, and ordinal 2 is
        ' printed as the type and 5 as the treatment. A non-empty treatment sets varTrattamentoDx,
        ' which stops the SX section from drawing its own treatment on the same y 505 line.
        If CheckBox4.Checked = True Then
            ComandoSql = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
            comando = New MySqlCommand(ComandoSql, objConnection)
            comando.Parameters.AddWithValue("@Lente", TextBox4.Text)
            x = comando.ExecuteReader
            x.Read()
            contaRighe = x(0)
            x.Close()
            If contaRighe > 0 Then
                ComandoSql = "SELECT * FROM DettaglioLenteDX WHERE Lente=@Lente"
                comando = New MySqlCommand(ComandoSql, objConnection)
                comando.Parameters.AddWithValue("@Lente", TextBox4.Text)
                x = comando.ExecuteReader
                x.Read()
                e.Graphics.DrawString("Lente DX Tipo:" & x(2).ToString(), fontTitoli, Brushes.Black, 50 + valore, 455)
                e.Graphics.DrawString("Trattamento Tipo:" & x(5).ToString(), fontTitoli, Brushes.Black, 50 + valore, 505)
                If x(5).ToString <> "" Then
                    varTrattamentoDx = 1
                End If

                ' When the price block is also enabled, the type is repeated at y 615, the same
                ' row as the first price line but starting at x 50.
                If CheckBox3.Checked = True Then
                    e.Graphics.DrawString("Lente DX Tipo:" & x(2).ToString(), fontTitoli, Brushes.Black, 50 + valore, 615)
                End If

                x.Close()
            Else
                ' When no row matches, a blank note line at y 530 is added as well, which the
                ' found branch does not print.
                e.Graphics.DrawString("Lente DX Tipo:____________________________________________", fontTitoli, Brushes.Black, 50 + valore, 455)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", fontTitoli, Brushes.Black, 50 + valore, 505)
                e.Graphics.DrawString("Lente DX Note:___________________________________________", fontTitoli, Brushes.Black, 50 + valore, 530)
            End If
        Else
            e.Graphics.DrawString("Lente DX Tipo:____________________________________________", fontTitoli, Brushes.Black, 50 + valore, 455)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", fontTitoli, Brushes.Black, 50 + valore, 505)
            e.Graphics.DrawString("Lente DX Note:___________________________________________", fontTitoli, Brushes.Black, 50 + valore, 530)
        End If

        ' Same lookup for DettaglioLenteSX by TextBox5, with the type on y 480. Its treatment is
        ' printed only if the DX section left varTrattamentoDx at 0.
        If CheckBox5.Checked = True Then
            ComandoSql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
            comando = New MySqlCommand(ComandoSql, objConnection)
            comando.Parameters.AddWithValue("@Lente", TextBox5.Text)
            x = comando.ExecuteReader
            x.Read()
            contaRighe = x(0)
            x.Close()
            If contaRighe > 0 Then
                ComandoSql = "SELECT * FROM DettaglioLenteSX WHERE Lente=@Lente"
                comando = New MySqlCommand(ComandoSql, objConnection)
                comando.Parameters.AddWithValue("@Lente", TextBox5.Text)
                x = comando.ExecuteReader
                x.Read()
                e.Graphics.DrawString("Lente SX Tipo:" & x(2).ToString(), fontTitoli, Brushes.Black, 50 + valore, 480)
                If varTrattamentoDx = 0 Then
                    e.Graphics.DrawString("Trattamento Tipo:" & x(5).ToString(), fontTitoli, Brushes.Black, 50 + valore, 505)
                End If

                x.Close()
            Else
                e.Graphics.DrawString("Lente SX Tipo:____________________________________________", fontTitoli, Brushes.Black, 50 + valore, 480)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", fontTitoli, Brushes.Black, 50 + valore, 505)
                e.Graphics.DrawString("Lente SX Note:___________________________________________", fontTitoli, Brushes.Black, 50 + valore, 555)
            End If
        Else
            e.Graphics.DrawString("Lente SX Tipo:____________________________________________", fontTitoli, Brushes.Black, 50 + valore, 480)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", fontTitoli, Brushes.Black, 50 + valore, 505)
            e.Graphics.DrawString("Lente SX Note:___________________________________________", fontTitoli, Brushes.Black, 50 + valore, 555)
        End If

        ' The montature row is looked up by the ID in TextBox12, and Modello and Linea are joined
        ' with " - ". Either value, if empty, is replaced by underscores. When the count is 0, no
        ' frame line is drawn at all.
        If CheckBox6.Checked = True Then
            ComandoSql = "SELECT count(*) FROM montature WHERE ID=@ID"
            comando = New MySqlCommand(ComandoSql, objConnection)
            comando.Parameters.AddWithValue("@ID", TextBox12.Text)
            x = comando.ExecuteReader
            x.Read()
            contaRighe = x(0)
            x.Close()
            If contaRighe > 0 Then
                ComandoSql = "SELECT Modello,Linea FROM montature WHERE ID=@ID"
                comando = New MySqlCommand(ComandoSql, objConnection)
                comando.Parameters.AddWithValue("@ID", TextBox12.Text)
                x = comando.ExecuteReader
                x.Read()
                If x(0) <> "" And x(1) <> "" Then
                    MotturaTipoTesto = "Montatura Tipo: " & x(0) & " - " & x(1)
                    e.Graphics.DrawString(MotturaTipoTesto, fontTitoli, Brushes.Black, 50 + valore, 580)
                End If
                If x(0) = "" And x(1) <> "" Then
                    MotturaTipoTesto = "Montatura Tipo: ______________________ - " & x(1)
                    e.Graphics.DrawString(MotturaTipoTesto, fontTitoli, Brushes.Black, 50 + valore, 580)
                End If
                If x(0) <> "" And x(1) = "" Then
                    MotturaTipoTesto = "Montatura Tipo: " & x(0) & " - ______________________"
                    e.Graphics.DrawString(MotturaTipoTesto, fontTitoli, Brushes.Black, 50 + valore, 580)
                End If
                If x(0) = "" And x(1) = "" Then
                    MotturaTipoTesto = "Montatura Tipo:___________________________________________"
                    e.Graphics.DrawString(MotturaTipoTesto, fontTitoli, Brushes.Black, 50 + valore, 580)
                End If
                x.Close()
            End If

        Else
            e.Graphics.DrawString("Montatura Tipo:___________________________________________", fontTitoli, Brushes.Black, 50 + valore, 580)
        End If

        ' contatore1 shifts the whole price block up by 20, so the title lands at y 590 and the
        ' lines at 615..720, 15 units apart.
        contatore1 = 20
        e.Graphics.DrawString("Preventivo", fontsottotitoli, Brushes.Black, 220 + valore, 610 - contatore1)

        If CheckBox3.Checked = True Then


            Dim contatore11 As String
            contatore11 = ""
            ' Cents padding is based on the number of commas and the comma's position. With
            ' exactly one comma, "12,5" gets "0" and "12," gets "00"; "12,50" is left unchanged.
            ' With no comma (or more than one), ",00" is appended, so "12" becomes "12,00".
            If UBound(Split(TextBox6.Text, ",")) = 1 Then
                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Montatura.........€ " & (TextBox6.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 635 - contatore1)

            contatore11 = ""
            If UBound(Split(TextBox7.Text, ",")) = 1 Then
                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Lente DX..........€ " & (TextBox7.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 650 - contatore1)

            contatore11 = ""
            If UBound(Split(TextBox8.Text, ",")) = 1 Then
                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Lente SX..........€ " & (TextBox8.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 665 - contatore1)

            contatore11 = ""
            If UBound(Split(TextBox9.Text, ",")) = 1 Then
                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Trattamento......€ " & (TextBox9.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 680 - contatore1)

            contatore11 = ""
            If UBound(Split(TextBox10.Text, ",")) = 1 Then
                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Lavorazione.....€ " & (TextBox10.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 695 - contatore1)

            Dim totale As Double
            contatore11 = ""
            ' Multiplying each text by 1 forces a numeric conversion in the current culture. The
            ' padding checks that follow expect that culture to print ',' as the decimal
            ' separator.
            totale = TextBox6.Text * 1 + TextBox7.Text * 1 + TextBox8.Text * 1 + TextBox9.Text * 1 + TextBox10.Text * 1 'Montatura/dx/sx/trattamento/lavorazione
            ' A total with one decimal digit gets "0" (75,5 → "75,50"), and a whole total gets
            ' ",00" (100 → "100,00"). Other totals are printed as ToString returns them.
            If UBound(Split(CStr(totale * 1), ",")) = 1 Then
                If totale.ToString.LastIndexOf(",") = totale.ToString.Length - 2 Then
                    contatore11 = "0"
                Else
                    If totale.ToString.Substring(0, (totale * 1).ToString.IndexOf(",") + 2).LastIndexOf(",") = totale.ToString.Substring(0, (totale * 1).ToString.IndexOf(",") + 2).Length - 1 Then
                        contatore11 = "00"
                    Else
                        contatore11 = ""
                    End If
                End If

            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Totale...............€ " & totale.ToString & contatore11, fontTitoli, Brushes.Black, 200 + valore, 710 - contatore1)

            contatore11 = ""
            If UBound(Split(TextBox11.Text, ",")) = 1 Then
                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 2 Then
                    contatore11 = "0"
                End If
                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 1 Then
                    contatore11 = "00"
                End If
            Else
                contatore11 = ",00"
            End If
            e.Graphics.DrawString("Acconto...........€ " & (TextBox11.Text) & contatore11, fontTitoli, Brushes.Black, 200 + valore, 725 - contatore1)

            contatore11 = ""
            ' The balance is the total minus the TextBox11 amount, padded by the same rules as the
            ' total.
            If UBound(Split(totale - TextBox11.Text * 1, ",")) = 1 Then
                If (totale - TextBox11.Text * 1).ToString.LastIndexOf(",") = (totale - TextBox11.Text * 1).ToString.Length - 2 Then
                    contatore11 = "0"
                Else

                    If (totale - TextBox11.Text * 1).ToString.Substring(0, (totale - TextBox11.Text * 1).ToString.IndexOf(",") + 2).LastIndexOf(",") = (totale - TextBox11.Text * 1).ToString.Substring(0, (totale - TextBox11.Text * 1).ToString.IndexOf(",") + 2).Length - 1 Then
                        contatore11 = "00"
                    Else
                        contatore11 = ""
                    End If
                End If
            Else
                contatore11 = ",00"
            End If
            ' & binds more loosely than - in VB, so the subtraction is evaluated first and its
            ' result is concatenated as text.
            e.Graphics.DrawString("Saldo................€ " & totale - TextBox11.Text * 1 & contatore11, fontTitoli, Brushes.Black, 200 + valore, 740 - contatore1)
        Else

            ' Without CheckBox3, every price line is printed as an empty amount at the same
            ' positions.
            e.Graphics.DrawString("Montatura.........€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 635 - contatore1)
            e.Graphics.DrawString("Lente DX..........€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 650 - contatore1)
            e.Graphics.DrawString("Lente SX..........€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 665 - contatore1)
            e.Graphics.DrawString("Trattamento......€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 680 - contatore1)
            e.Graphics.DrawString("Lavorazione.....€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 695 - contatore1)
            e.Graphics.DrawString("Totale...............€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 710 - contatore1)
            e.Graphics.DrawString("Acconto...........€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 725 - contatore1)
            e.Graphics.DrawString("Saldo................€_______,___ ", fontTitoli, Brushes.Black, 200 + valore, 740 - contatore1)

        End If


        ' DayOfWeek numbers Sunday as 0, so the day names must start with Domenica for the index
        ' to match.
        righe = {"Domenica", "Lunedi", "Martedi", "Mercoledi", "Giovedi", "Venerdi", "Sabato"}
        If RadioButton3.Checked Then
            ' Substring(0, 10) keeps exactly the date part only when the short date has ten
            ' characters, as with dd/MM/yyyy. The numbered variants below are skipped.
            e.Graphics.DrawString("Data : " & righe(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & "______", fontsottotitoli, Brushes.Black, 50 + valore, 770 - contatore1)
        ElseIf RadioButton1.Checked Then
            ' With RadioButton1 the number after "Busta N°" comes from TextBox3. In every other
            ' case except RadioButton3, it comes from TextBox13.
            e.Graphics.DrawString("Data : " & righe(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox3.Text, fontsottotitoli, Brushes.Black, 50 + valore, 770 - contatore1)
        Else
            e.Graphics.DrawString("Data : " & righe(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox13.Text, fontsottotitoli, Brushes.Black, 50 + valore, 770 - contatore1)
        End If

        ' Only the fonts created here are disposed. Pens.* and Brushes.* are shared stock objects
        ' and are left alone.
        fontTitoli.Dispose()
        fontsottotitoli.Dispose()
        fontnormale.Dispose()
        fontGrande.Dispose()
        fontPiccolo.Dispose()
    End Sub
End Class
