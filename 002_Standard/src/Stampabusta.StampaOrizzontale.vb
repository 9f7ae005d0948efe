' Prints one page made of a shop header, a customer box, two lens-measurement grids with axis
' diagrams, lab instructions for two lenses and a frame, a price quote and a dated footer, all
' inside a 500-unit-wide column. Each section is filled from the database or from this form's text
' boxes when its checkbox is ticked. Otherwise it is drawn as underscored blanks to fill in by
' hand. Every query runs on the class-level objConnection, and each lookup first counts matching
' rows and then reads the first one. The two diagram images are taken from the SchedaCliente
' form's PictureBox6 and PictureBox7, so those images must be set before printing.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form


    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Under On Error Resume Next a failing statement, such as a missing row, a null column or
        ' a non-numeric text box, is skipped and drawing continues. Errors therefore show up as
        ' missing text on the page, not as exceptions. HasMorePages is never set, so each print
        ' job produces this single page.
        On Error Resume Next
        ' The shared connection is opened only when its state is Closed. In any other state it is
        ' used as it is.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' All five fonts are disposed at the end of the handler. The 8-point font is used for data
        ' text and the bold 11-point font for labels and headings.
        Dim font As New Font("Arial", 8)
        Dim fontLabel As New Font("Arial", 11, FontStyle.Bold)
        Dim fontNastro As New Font("Arial", 10)
        Dim fontBig As New Font("Arial", 16, FontStyle.Bold)
        Dim fontVerticale As New Font("Arial", 7, FontStyle.Bold)


        ' Indexed by DateTime.DayOfWeek, where Sunday is 0, so the array must start with Domenica.
        Dim giornosettimana(6) As String
        giornosettimana(0) = "Domenica"
        giornosettimana(1) = "Lunedi"
        giornosettimana(2) = "Martedi"
        giornosettimana(3) = "Mercoledi"
        giornosettimana(4) = "Giovedi"
        giornosettimana(5) = "Venerdi"
        giornosettimana(6) = "Sabato"

        Dim traduzione As String = ""

        Dim cli As String
        ' Horizontal offset added to every x coordinate, so changing it moves the whole layout
        ' sideways. Coordinates are in the Graphics page units, which are hundredths of an inch by
        ' default when printing.
        Dim d As Integer = 310
        Dim contanastro As Integer = 0

        ' The gray vertical guides at x = d and x = 500 + d bound the printed column. The
        ' horizontal guide at y = 775 sits just below the footer, which is drawn at y = 750.
        e.Graphics.DrawLine(Pens.Gray, d, 0, d, 1200)
        e.Graphics.DrawLine(Pens.Gray, 500 + d, 0, 500 + d, 1200)
        e.Graphics.DrawLine(Pens.Gray, 0, 775, 1500, 775)
        ' Black box from y 90 to 160 around the three customer lines drawn at y 100, 120 and 140.
        e.Graphics.DrawLine(Pens.Black, 50 + d, 90, 450 + d, 90)
        e.Graphics.DrawLine(Pens.Black, 50 + d, 160, 450 + d, 160)

        e.Graphics.DrawLine(Pens.Black, 50 + d, 90, 50 + d, 160)
        e.Graphics.DrawLine(Pens.Black, 450 + d, 90, 450 + d, 160)

        ' Left 3×3 grid with column edges at x 50, 113, 176 and 240 (about 63 units each) and rows
        ' 25 units tall from y 340 to 415. The values are written into its cells further down.
        e.Graphics.DrawString("  SPH        CYL        ASS", fontLabel, Brushes.Black, 50 + d, 315)
        e.Graphics.DrawLine(Pens.Black, 50 + d, 340, 240 + d, 340)
        e.Graphics.DrawLine(Pens.Black, 50 + d, 365, 240 + d, 365)
        e.Graphics.DrawLine(Pens.Black, 50 + d, 390, 240 + d, 390)
        e.Graphics.DrawLine(Pens.Black, 50 + d, 415, 240 + d, 415)

        e.Graphics.DrawLine(Pens.Black, 50 + d, 340, 50 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 113 + d, 340, 113 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 176 + d, 340, 176 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 240 + d, 340, 240 + d, 415)

        ' The right grid repeats the left one 210 units further right.
        e.Graphics.DrawString("  SPH        CYL        ASS", fontLabel, Brushes.Black, 260 + d, 315)
        e.Graphics.DrawLine(Pens.Black, 260 + d, 340, 450 + d, 340)
        e.Graphics.DrawLine(Pens.Black, 260 + d, 365, 450 + d, 365)
        e.Graphics.DrawLine(Pens.Black, 260 + d, 390, 450 + d, 390)
        e.Graphics.DrawLine(Pens.Black, 260 + d, 415, 450 + d, 415)

        e.Graphics.DrawLine(Pens.Black, 260 + d, 340, 260 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 323 + d, 340, 323 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 386 + d, 340, 386 + d, 415)
        e.Graphics.DrawLine(Pens.Black, 450 + d, 340, 450 + d, 415)

        ' The row labels sit in the 20-unit gap between the two grids, so one set serves both.
        e.Graphics.DrawString("L", fontLabel, Brushes.Black, 242 + d, 345)
        e.Graphics.DrawString("M", fontLabel, Brushes.Black, 242 + d, 370)
        e.Graphics.DrawString("V", fontLabel, Brushes.Black, 242 + d, 395)


        Dim strsql As String
        Dim cmd As OleDbCommand
        Dim read As OleDbDataReader
        Dim Righe As Integer
        ' Counting first makes sure the later Read lands on a real row before any column is
        ' indexed.
        strsql = "Select count(*) FROM DatiFatture"
        cmd = New OleDbCommand(strsql, objConnection)
        read = cmd.ExecuteReader()
        read.Read()
        Righe = read(0)
        read.Close()

        If Righe > 0 Then
            ' Only the first DatiFatture row is used. Ordinal 10 is treated as a logo file path, 1
            ' as the name line, and 2, 3 and 5 are joined around "N°" into a second line.
            strsql = "Select * FROM DatiFatture"
            cmd = New OleDbCommand(strsql, objConnection)
            read = cmd.ExecuteReader()
            read.Read()
            Dim logo As String
            logo = read(10)
            ' With a logo, the image fills 100×50 at the margin and both text lines move to x 155
            ' in the small font. Without a logo, the lines start at the margin in the bold label
            ' font.
            If File.Exists(logo) Then
                Dim imgLogo As Image = Image.FromFile(logo)
                e.Graphics.DrawImage(imgLogo, 50 + d, 35, 100, 50)
                imgLogo.Dispose()
                cli = read(1).ToString()
                e.Graphics.DrawString(cli, font, Brushes.Black, 155 + d, 35)
                cli = "" & read(2).ToString & " N° " & read(3).ToString & " " & read(5).ToString & ""
                e.Graphics.DrawString(cli, font, Brushes.Black, 155 + d, 55)
                read.Close()
            Else
                cli = read(1).ToString()
                e.Graphics.DrawString(cli, fontLabel, Brushes.Black, 50 + d, 35)
                cli = "" & read(2).ToString & " N° " & read(3).ToString & " " & read(5).ToString & ""
                e.Graphics.DrawString(cli, fontLabel, Brushes.Black, 50 + d, 55)
                read.Close()
            End If

        End If
        ' TextBox1 is compared numerically with 0, so an ID of 0 falls through to the blank
        ' Signor/Indirizzo lines. When CheckBox12 is ticked only the ID is printed; otherwise the
        ' customer row is fetched.
        If CheckBox1.Checked = True And TextBox1.Text <> 0 Then

            If CheckBox12.Checked = True Then
                cli = "Cliente ID: " & TextBox1.Text & ""
                e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 100)
            Else
                Dim c As Integer = CInt(TextBox1.Text)
                Dim dr As OleDbDataReader
                Dim dc As OleDbCommand
                ' CInt turns the text into an integer before it is concatenated into the SQL
                ' string.
                strsql = "SELECT * FROM Anagrafica WHERE ID=" & c & ""
                dc = New OleDbCommand(strsql, objConnection)
                dr = dc.ExecuteReader
                dr.Read()
                ' Columns are joined by ordinal: 2 and 3 form the name, 8 and 9 the street and
                ' number, 7 and 31 the city with its bracketed code, and 20 the phone. City and
                ' code appear on both the address line and the city line.
                cli = "Signor: " & dr(2).ToString() & " " & dr(3).ToString() & ""
                e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 100)
                cli = "Indirizzo: Via " & dr(8).ToString() & " N°" & dr(9).ToString() & " - " & dr(7).ToString() & " (" & dr(31).ToString() & ")"
                e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 120)
                cli = "Città:" & dr(7).ToString() & " (" & dr(31).ToString() & ")    TEL:" & dr(20).ToString() & ""
                e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 140)
                dr.Close()
            End If
        Else

            cli = "Signor:__________________________________________________"
            e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 100)
            cli = "Indirizzo:_______________________________________________"
            e.Graphics.DrawString(cli, font, Brushes.Black, 60 + d, 120)

        End If

        Dim asseSX As Double
        Dim cholline As Integer
        Dim choleso As Integer

        Dim distanzaDXlontano, distanzaSXlontano As String
        Dim Tipocholx, Tipocholy, Tipoasse, Tipolcilindro, Tipovcilindro, Tipovasse, Distanzalontano As String
        Dim LcilindroSX, LasseSX, LcilindroDX, LasseDX, VcilindroSX, VasseSX, VcilindroDX, VasseDX, Choleoca, Choleocb, Choleoche As String
        Dim Larr_sx_dx As String
        Dim Varr_sx_dx As String
        Dim HHH As String
        Dim Taboop As String
        Dim asseDX As Double
        ' The two diagram images are drawn whether or not CheckBox2 is ticked. The checkbox only
        ' decides whether measurements from the Visite row keyed by TextBox2 are laid over them.
        If CheckBox2.Checked = True Then


            e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 55 + d, 170, 195, 105)
            e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 260 + d, 170, 195, 105)

            strsql = "Select count(*) FROM Visite WHERE ID=?"
            cmd = New OleDbCommand(strsql, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox2.Text)
            read = cmd.ExecuteReader()
            read.Read()
            Righe = read(0)
            read.Close()
            If Righe > 0 Then

                ' Ordinals 0 to 25 follow this SELECT list in order, and every read(n) below
                ' depends on it. Inserting or moving a column shifts all of them.
                strsql = "Select "
                strsql = strsql & "SferaDL,CilindroDL,AsseDL,"
                strsql = strsql & "SferaDM,CilindroDM,AsseDM,"
                strsql = strsql & "SferaDV,CilindroDV,AsseDV,"
                strsql = strsql & "SferaSL,CilindroSL,AsseSL,"
                strsql = strsql & "SferaSM,CilindroSM,AsseSM,"
                strsql = strsql & "SferaSV,CilindroSV,AsseSV,"
                strsql = strsql & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "
                strsql = strsql & "FROM Visite WHERE ID=?"

                cmd = New OleDbCommand(strsql, objConnection)
                cmd.Parameters.AddWithValue("?", TextBox2.Text)
                read = cmd.ExecuteReader()
                read.Read()
                ' asseSX takes the first non-zero value among ordinals 2, 5 and 8 (AsseDL, AsseDM,
                ' AsseDV), or 0 if all three are zero. Each test converts the column text back to
                ' a number before comparing it with 0.
                If read(2).ToString = 0 Then
                    If read(5).ToString = 0 Then
                        If read(8).ToString = 0 Then
                            asseSX = 0
                        Else
                            asseSX = read(8).ToString
                        End If

                    Else
                        asseSX = read(5).ToString
                    End If
                Else
                    asseSX = read(2).ToString
                End If
                ' asseDX applies the same first-non-zero rule to ordinals 11, 14 and 17 (AsseSL,
                ' AsseSM, AsseSV).
                If read(11).ToString = 0 Then
                    If read(14).ToString = 0 Then
                        If read(17).ToString = 0 Then
                            asseDX = 0
                        Else
                            asseDX = read(17).ToString
                        End If
                    Else
                        asseDX = read(14).ToString
                    End If
                Else
                    asseDX = read(11).ToString
                End If
                ' The variable names do not describe these columns; only the ordinal matters.
                ' Ordinals 0 to 8 fill the left grid row by row (L, M, V, each as SPH, CYL, ASS),
                ' and 9 to 17 fill the right grid the same way. For example, ordinal 0 (SferaDL)
                ' lands in the first cell of the left L row, and ordinal 11 (AsseSL) in the last
                ' cell of the right L row.
                LcilindroSX = read(0)
                Tipocholx = read(1)
                Tipoasse = read(2)
                LasseSX = read(3)
                Tipolcilindro = read(4)
                Taboop = read(5)
                LcilindroDX = read(6)
                Tipocholy = read(7)
                LasseDX = read(8)
                Distanzalontano = read(9)
                VcilindroSX = read(10)
                distanzaDXlontano = read(11)
                VasseSX = read(12)
                VcilindroDX = read(13)
                Choleoca = read(14)
                VasseDX = read(15)
                Tipovcilindro = read(16)
                Choleocb = read(17)
                ' Ordinals 18 and 21 (DIDL, DISL) feed the "DI (L)" line, and 20 and 23 (DIDV,
                ' DISV) feed the "DI (V)" line.
                Tipovasse = read(20)
                distanzaSXlontano = read(19)
                Choleoche = read(18)
                Larr_sx_dx = read(23)
                Varr_sx_dx = read(22)
                HHH = read(21)
                ' OSX and OSY form the integer point that the right axis endpoint is compared with
                ' to choose between TABO and Inter.
                cholline = read(24)
                choleso = read(25)


                read.Close()
            Else
                ' When there is no visit row, the grid cells print empty, both axes are 0 so each
                ' axis segment collapses to its start point, and the DI lines fall back to
                ' underscores.
                asseSX = 0
                asseDX = 0
                LcilindroSX = ""
                Tipocholx = ""
                Tipoasse = ""
                LasseSX = ""
                Tipolcilindro = ""
                Taboop = ""
                LcilindroDX = ""
                Tipocholy = ""
                LasseDX = ""
                Distanzalontano = ""
                VcilindroSX = ""
                distanzaDXlontano = ""
                VasseSX = ""
                VcilindroDX = ""
                Choleoca = ""
                VasseDX = ""
                Tipovcilindro = ""
                Choleocb = ""
                Tipovasse = ""
                distanzaSXlontano = ""
                Choleoche = ""
                Larr_sx_dx = ""
                Varr_sx_dx = ""
                HHH = ""
            End If
            ' The left axis is a segment from (154, 267), the centre of an upper half-ellipse with
            ' radii about 95 (80 × 1.19) and 97 (88 × 1.1). Example at 30°: Int(83 + 69.28) = 152,
            ' × 1.19 + 55 = 235.88, stored as 236; Int(88 − 44) = 44, × 1.1 + 170 = 218.4, stored
            ' as 218. At 90° the endpoint is (154, 170), straight up.
            Dim xx As Double = Math.Sin(Math.PI * asseSX / 180)
            Dim yy As Double = Math.Cos(Math.PI * asseSX / 180)
            Dim y As Double = Math.Cos(Math.PI / 2)

            Dim ax As Integer = Int(83 + (yy * 80)) * 1.19 + 55
            Dim by As Integer = Int(88 - (xx * 88)) * 1.1 + 170
            ' At 0° the formula would reach (249, 267). Resetting the endpoint to the start point
            ' collapses the segment to a single point.
            If asseSX = 0 Then
                ax = 154
                by = 267
            End If
            e.Graphics.DrawLine(Pens.Blue, 154 + d, 267, ax + d, by)

            Dim xxx As Double = Math.Sin(Math.PI * asseDX / 180)
            Dim yyy As Double = Math.Cos(Math.PI * asseDX / 180)
            Dim yyyy As Double = Math.Cos(Math.PI / 2)
            Dim xxxx As Integer
            Dim yyyyy As Integer
            ' The right endpoint is first computed in unscaled grid units (83 + 80·cos, 88 −
            ' 88·sin), rounded by the Integer assignment, and compared with OSX/OSY. A match
            ' prints TABO and sets "T"; any other point prints Inter. and sets "I". At 0° the
            ' point is fixed at (83, 88); at 30° it is (152, 44).
            If asseDX = 0 Then
                xxxx = 83
                yyyyy = 88
                If xxxx = cholline And yyyyy = choleso Then
                    e.Graphics.DrawString(" TABO ", fontLabel, Brushes.Black, 225 + d, 170)
                    traduzione = "T"
                Else
                    e.Graphics.DrawString("Inter.", fontLabel, Brushes.Black, 225 + d, 170)
                    traduzione = "I"
                End If
            Else


                xxxx = 83 + (yyy * 80)
                yyyyy = 88 - (xxx * 88)

                If xxxx = cholline And yyyyy = choleso Then
                    e.Graphics.DrawString(" TABO ", fontLabel, Brushes.Black, 225 + d, 170)
                    traduzione = "T"

                Else
                    e.Graphics.DrawString("Inter.", fontLabel, Brushes.Black, 225 + d, 170)
                    traduzione = "I"
                End If
            End If


            Dim x1 As Integer = Int(83 + (yyy * 80)) * 1.19 + 260
            Dim y1 As Integer = Int(88 - (xxx * 88)) * 1.1 + 170

            ' For "I" the angle becomes 180 − angle. Negating the cosine flips the endpoint across
            ' the vertical through (359, 267), while the sine, equal for both angles, keeps its
            ' height. At 30°, TABO ends at (441, 218) and Inter. at (275, 218).
            If traduzione = "I" Then
                asseDX = 180 - asseDX
                yyy = yyy * -1

                ' An original 0° axis becomes 180 here, so in both branches 0° collapses to the
                ' start point (359, 267).
                If asseDX = 180 Then
                    x1 = 359
                    y1 = 267
                Else
                    x1 = Int(83 + (yyy * 80)) * 1.19 + 260
                    y1 = Int(88 - (xxx * 88)) * 1.1 + 170
                End If
            Else
                If asseDX = 0 Then
                    x1 = 359
                    y1 = 267

                Else
                    x1 = Int(83 + (yyy * 80)) * 1.19 + 260
                    y1 = Int(88 - (xxx * 88)) * 1.1 + 170

                End If
            End If

            e.Graphics.DrawLine(Pens.Blue, 359 + d, 267, x1 + d, y1)
            ' Each value starts 10 units left of a fixed x for every character, which roughly
            ' right-aligns it in its cell. For example, "-1,25" (5 characters) starts at 120 − 50
            ' = 70, plus d.
            e.Graphics.DrawString(LcilindroSX, font, Brushes.Black, 120 + d - (LcilindroSX.ToString.Length * 10), 345)
            e.Graphics.DrawString(Tipocholx, font, Brushes.Black, 180 + d - (Tipocholx.ToString.Length * 10), 345)
            e.Graphics.DrawString(Tipoasse, font, Brushes.Black, 230 + d - (Tipoasse.ToString.Length * 10), 345)
            e.Graphics.DrawString(LasseSX, font, Brushes.Black, 120 + d - (LasseSX.ToString.Length * 10), 370)
            e.Graphics.DrawString(Tipolcilindro, font, Brushes.Black, 180 + d - (Tipolcilindro.ToString.Length * 10), 370)
            e.Graphics.DrawString(Taboop, font, Brushes.Black, 230 + d - (Taboop.ToString.Length * 10), 370)
            e.Graphics.DrawString(LcilindroDX, font, Brushes.Black, 120 + d - (LcilindroDX.ToString.Length * 10), 395)
            e.Graphics.DrawString(Tipocholy, font, Brushes.Black, 180 + d - (Tipocholy.ToString.Length * 10), 395)
            e.Graphics.DrawString(LasseDX, font, Brushes.Black, 230 + d - (LasseDX.ToString.Length * 10), 395)

            e.Graphics.DrawString(Distanzalontano, font, Brushes.Black, 330 + d - (Distanzalontano.ToString.Length * 10), 345)
            e.Graphics.DrawString(VcilindroSX, font, Brushes.Black, 390 + d - (VcilindroSX.ToString.Length * 10), 345)
            e.Graphics.DrawString(distanzaDXlontano, font, Brushes.Black, 440 + d - (distanzaDXlontano.ToString.Length * 10), 345)

            e.Graphics.DrawString(VasseSX, font, Brushes.Black, 330 + d - (VasseSX.ToString.Length * 10), 370)
            e.Graphics.DrawString(VcilindroDX, font, Brushes.Black, 390 + d - (VcilindroDX.ToString.Length * 10), 370)
            e.Graphics.DrawString(Choleoca, font, Brushes.Black, 440 + d - (Choleoca.ToString.Length * 10), 370)

            e.Graphics.DrawString(VasseDX, font, Brushes.Black, 330 + d - (VasseDX.ToString.Length * 10), 395)
            e.Graphics.DrawString(Tipovcilindro, font, Brushes.Black, 390 + d - (Tipovcilindro.ToString.Length * 10), 395)
            e.Graphics.DrawString(Choleocb, font, Brushes.Black, 440 + d - (Choleocb.ToString.Length * 10), 395)

            ' Exactly one of these four tests holds, so a single "DI (L)" line is drawn, with each
            ' missing value shown as "____".
            If Not Choleoche = "" And Not HHH = "" Then
                e.Graphics.DrawString("DI (L) DX:" & Choleoche & " ; SX:" & HHH & "", fontLabel, Brushes.Black, 50 + d, 280)
            End If
            If Choleoche = "" And Not HHH = "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:" & HHH & "", fontLabel, Brushes.Black, 50 + d, 280)
            End If
            If Not Choleoche = "" And HHH = "" Then
                e.Graphics.DrawString("DI (L) DX:" & Choleoche & " ; SX:____", fontLabel, Brushes.Black, 50 + d, 280)
            End If
            If Choleoche = "" And HHH = "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:____", fontLabel, Brushes.Black, 50 + d, 280)
            End If


            ' The same four-way choice builds the "DI (V)" line in the right half.
            If Not Tipovasse = "" And Not Larr_sx_dx = "" Then
                e.Graphics.DrawString("DI (V) DX:" & Tipovasse & " ; SX:" & Larr_sx_dx & "", fontLabel, Brushes.Black, 260 + d, 280)
            End If
            If Tipovasse = "" And Not Larr_sx_dx = "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:" & Larr_sx_dx & "", fontLabel, Brushes.Black, 260 + d, 280)
            End If
            If Not Tipovasse = "" And Larr_sx_dx = "" Then
                e.Graphics.DrawString("DI (V) DX:" & Tipovasse & " ; SX:____", fontLabel, Brushes.Black, 260 + d, 280)
            End If
            If Tipovasse = "" And Larr_sx_dx = "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:____", fontLabel, Brushes.Black, 260 + d, 280)
            End If
        Else

            ' Without visit data the TABO/Inter. choice is left open by printing both words
            ' together.
            e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 55 + d, 170, 195, 105)
            e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 260 + d, 170, 195, 105)

            e.Graphics.DrawString("DI (L) DX:____ ; SX:____", fontLabel, Brushes.Black, 50 + d, 280)
            e.Graphics.DrawString("DI (V) DX:____ ; SX:____", fontLabel, Brushes.Black, 260 + d, 280)
            e.Graphics.DrawString("Inter./TABO", fontLabel, Brushes.Black, 210 + d, 170)
        End If

        e.Graphics.DrawString("Istruzioni per il laboratorio", fontLabel, Brushes.Black, 160 + d, 430)
        ' The lens type prints at y 455 and its treatment at y 505. When the treatment is
        ' non-empty, contanastro is set to 1 so the SX lens below does not write a second
        ' treatment over the same line.
        If CheckBox4.Checked = True Then

            strsql = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=?"

            cmd = New OleDbCommand(strsql, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox4.Text)
            read = cmd.ExecuteReader()
            read.Read()
            Righe = read(0)
            read.Close()
            If Righe > 0 Then

                strsql = "SELECT * FROM DettaglioLenteDX WHERE Lente=?"

                cmd = New OleDbCommand(strsql, objConnection)
                cmd.Parameters.AddWithValue("?", TextBox4.Text)
                read = cmd.ExecuteReader()
                read.Read()
                e.Graphics.DrawString("Lente DX Tipo:" & read(2).ToString(), font, Brushes.Black, 50 + d, 455)
                e.Graphics.DrawString("Trattamento Tipo:" & read(5).ToString(), font, Brushes.Black, 50 + d, 505)

                If read(5).ToString <> "" Then
                    contanastro = 1
                End If

                If CheckBox3.Checked = True Then
                    e.Graphics.DrawString("Lente DX Tipo:" & read(2).ToString(), font, Brushes.Black, 50 + d, 615)
                End If
                read.Close()
            Else
                ' When no lens row matches, the lines are left blank and a notes line is added at
                ' y 530. That notes line appears only in the blank cases.
                e.Graphics.DrawString("Lente DX Tipo:____________________________________________", font, Brushes.Black, 50 + d, 455)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", font, Brushes.Black, 50 + d, 505)

                e.Graphics.DrawString("Lente DX Note:___________________________________________", font, Brushes.Black, 50 + d, 530)
            End If



        Else
            e.Graphics.DrawString("Lente DX Tipo:____________________________________________", font, Brushes.Black, 50 + d, 455)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", font, Brushes.Black, 50 + d, 505)

            e.Graphics.DrawString("Lente DX Note:___________________________________________", font, Brushes.Black, 50 + d, 530)
        End If
        If CheckBox5.Checked = True Then
            strsql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=?"

            cmd = New OleDbCommand(strsql, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox5.Text)
            read = cmd.ExecuteReader()
            read.Read()
            Righe = read(0)
            read.Close()
            If Righe > 0 Then


                strsql = "SELECT * FROM DettaglioLenteSX WHERE Lente=?"

                cmd = New OleDbCommand(strsql, objConnection)
                cmd.Parameters.AddWithValue("?", TextBox5.Text)
                read = cmd.ExecuteReader()
                read.Read()
                e.Graphics.DrawString("Lente SX Tipo:" & read(2).ToString(), font, Brushes.Black, 50 + d, 480)
                ' The SX treatment is drawn only when the DX lookup did not already set
                ' contanastro. When the SX lookup finds no row, the blank treatment line at y 505
                ' is drawn regardless of the DX result.
                If contanastro = 0 Then
                    e.Graphics.DrawString("Trattamento Tipo:" & read(5).ToString(), font, Brushes.Black, 50 + d, 505)
                End If

                read.Close()
            Else
                e.Graphics.DrawString("Lente SX Tipo:____________________________________________", font, Brushes.Black, 50 + d, 480)

                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", font, Brushes.Black, 50 + d, 505)
                e.Graphics.DrawString("Lente SX Note:___________________________________________", font, Brushes.Black, 50 + d, 555)
            End If

        Else
            e.Graphics.DrawString("Lente SX Tipo:____________________________________________", font, Brushes.Black, 50 + d, 480)

            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", font, Brushes.Black, 50 + d, 505)

            e.Graphics.DrawString("Lente SX Note:___________________________________________", font, Brushes.Black, 50 + d, 555)
        End If
        If CheckBox6.Checked = True Then
            strsql = "SELECT count(*) FROM montature WHERE ID=?"

            cmd = New OleDbCommand(strsql, objConnection)
            cmd.Parameters.AddWithValue("?", TextBox12.Text)
            read = cmd.ExecuteReader()
            read.Read()
            Righe = read(0)
            read.Close()
            If Righe > 0 Then


                strsql = "SELECT Modello,Linea FROM montature WHERE ID=?"

                cmd = New OleDbCommand(strsql, objConnection)
                cmd.Parameters.AddWithValue("?", TextBox12.Text)
                read = cmd.ExecuteReader()
                read.Read()
                ' Modello and Linea each print either their value or an underscore blank, and
                ' exactly one of the four tests matches. When the count is zero, nothing is drawn
                ' on the frame line.
                If read(0) <> "" And read(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & read(0) & " - " & read(1), font, Brushes.Black, 50 + d, 580)
                End If
                If read(0) = "" And read(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: ______________________ - " & read(1), font, Brushes.Black, 50 + d, 580)
                End If
                If read(0) <> "" And read(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & read(0) & " - ______________________", font, Brushes.Black, 50 + d, 580)
                End If
                If read(0) = "" And read(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo:___________________________________________", font, Brushes.Black, 50 + d, 580)
                End If
                read.Close()
            End If
        Else
            e.Graphics.DrawString("Montatura Tipo:___________________________________________", font, Brushes.Black, 50 + d, 580)
        End If
        ' ff lifts the quote block 20 units, so its rows fall at y 615 to 720 in 15-unit steps.
        Dim ff As Integer
        ff = 20
        e.Graphics.DrawString("Preventivo", fontLabel, Brushes.Black, 220 + d, 610 - ff)
        If CheckBox3.Checked = True Then
            Dim H As String = ""
            H = ""
            ' Pads a comma-decimal amount to two decimals. One comma with one digit after it gets
            ' "0" ("12,5" becomes "12,50"), and a trailing comma gets "00" ("12," becomes
            ' "12,00"). No comma, or more than one, appends ",00". Two or more digits after the
            ' comma leave H empty. The same block repeats for each amount below.
            If UBound(Split(TextBox6.Text, ",")) = 1 Then

                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Montatura.........€ " & TextBox6.Text & H, font, Brushes.Black, 200 + d, 635 - ff)
            H = ""
            If UBound(Split(TextBox7.Text, ",")) = 1 Then

                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Lente DX..........€ " & TextBox7.Text & H, font, Brushes.Black, 200 + d, 650 - ff)
            H = ""
            If UBound(Split(TextBox8.Text, ",")) = 1 Then

                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Lente SX..........€ " & TextBox8.Text & H, font, Brushes.Black, 200 + d, 665 - ff)
            H = ""
            If UBound(Split(TextBox9.Text, ",")) = 1 Then

                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Trattamento......€ " & TextBox9.Text & H, font, Brushes.Black, 200 + d, 680 - ff)
            H = ""
            If UBound(Split(TextBox10.Text, ",")) = 1 Then

                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Lavorazione.....€ " & TextBox10.Text & H, font, Brushes.Black, 200 + d, 695 - ff)
            H = ""

            ' Multiplying each text by 1 converts it to Double through late binding, which uses
            ' the current culture's decimal separator. The padding checks below assume that
            ' separator is a comma.
            Dim totale As Double = ((TextBox6.Text * 1) + (TextBox7.Text * 1) + (TextBox8.Text * 1) + (TextBox9.Text * 1) + (TextBox10.Text * 1))
            ' The total is padded to two decimals. So 123,5 prints as "123,50", 120,55 as it is
            ' and a whole 120 prints as "120,00".
            If UBound(Split((totale * 1), ",")) = 1 Then


                ' With two or more decimals the inner test fails and H stays empty. For example,
                ' "120,55" is cut to "120,5", whose comma is at index 3 while length − 1 is 4.
                If (totale * 1).ToString.LastIndexOf(",") = (totale * 1).ToString.Length - 2 Then

                    H = "0"
                Else

                    If (totale * 1).ToString.Substring(0, ((totale * 1).ToString.IndexOf(",") + 2)).LastIndexOf(",") = (totale * 1).ToString.Substring(0, ((totale * 1).ToString.IndexOf(",") + 2)).Length - 1 Then

                        H = "00"
                    Else
                        H = ""
                    End If
                End If
            Else
                H = ",00"
            End If

            e.Graphics.DrawString("Totale...............€ " & totale.ToString & H, font, Brushes.Black, 200 + d, 710 - ff)
            H = ""
            If UBound(Split(TextBox11.Text, ",")) = 1 Then

                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 2 Then

                    H = "0"
                End If
                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 1 Then

                    H = "00"
                End If
            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Acconto...........€ " & TextBox11.Text & H, font, Brushes.Black, 200 + d, 725 - ff)
            H = ""
            ' The balance is the total minus the deposit in TextBox11. It is padded by the same
            ' rule as the total, and the Double is concatenated directly into the printed line.
            If UBound(Split((totale - (TextBox11.Text * 1)), ",")) = 1 Then


                If (totale - (TextBox11.Text * 1)).ToString.LastIndexOf(",") = (totale - (TextBox11.Text * 1)).ToString.Length - 2 Then

                    H = "0"
                Else


                    If (totale - (TextBox11.Text * 1)).ToString.Substring(0, ((totale - (TextBox11.Text * 1)).ToString.IndexOf(",") + 2)).LastIndexOf(",") = (totale - (TextBox11.Text * 1)).ToString.Substring(0, ((totale - (TextBox11.Text * 1)).ToString.IndexOf(",") + 2)).Length - 1 Then

                        H = "00"
                    Else
                        H = ""
                    End If

                End If

            Else
                H = ",00"
            End If
            e.Graphics.DrawString("Saldo................€ " & totale - (TextBox11.Text * 1) & H, font, Brushes.Black, 200 + d, 740 - ff)
        Else
            ' When CheckBox3 is not ticked, every amount line is printed blank for handwriting.
            e.Graphics.DrawString("Montatura.........€_______,___ ", font, Brushes.Black, 200 + d, 635 - ff)
            e.Graphics.DrawString("Lente DX..........€_______,___ ", font, Brushes.Black, 200 + d, 650 - ff)
            e.Graphics.DrawString("Lente SX..........€_______,___ ", font, Brushes.Black, 200 + d, 665 - ff)
            e.Graphics.DrawString("Trattamento......€_______,___ ", font, Brushes.Black, 200 + d, 680 - ff)
            e.Graphics.DrawString("Lavorazione.....€_______,___ ", font, Brushes.Black, 200 + d, 695 - ff)
            e.Graphics.DrawString("Totale...............€_______,___ ", font, Brushes.Black, 200 + d, 710 - ff)
            e.Graphics.DrawString("Acconto...........€_______,___ ", font, Brushes.Black, 200 + d, 725 - ff)
            e.Graphics.DrawString("Saldo................€_______,___ ", font, Brushes.Black, 200 + d, 740 - ff)
        End If

        ' The footer joins the weekday name with the first ten characters of today's
        ' culture-formatted date, which is the date part for a dd/MM/yyyy style format.
        ' RadioButton3 leaves the envelope number blank, RadioButton1 takes it from TextBox3, and
        ' any other choice takes it from TextBox13.
        If RadioButton3.Checked = True Then
            e.Graphics.DrawString("Data : " & giornosettimana(DateTime.Today.DayOfWeek) & ", " & DateTime.Now.Date.ToString.Substring(0, 10) & " - Busta N° ______", fontLabel, Brushes.Black, 50 + d, 770 - ff)
        Else
            If RadioButton1.Checked = True Then
                e.Graphics.DrawString("Data : " & giornosettimana(DateTime.Today.DayOfWeek) & ", " & DateTime.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox3.Text, fontLabel, Brushes.Black, 50 + d, 770 - ff)
            Else
                e.Graphics.DrawString("Data : " & giornosettimana(DateTime.Today.DayOfWeek) & ", " & DateTime.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox13.Text, fontLabel, Brushes.Black, 50 + d, 770 - ff)

            End If
        End If


        ' Because errors are skipped, execution always reaches these disposals, so the fonts are
        ' released on every path.
        font.Dispose()
        fontLabel.Dispose()
        fontNastro.Dispose()
        fontBig.Dispose()
        fontVerticale.Dispose()
    End Sub
End Class
