' Draws one portrait page for a print job from the form's choices and the database rows behind
' them. The page holds a header from the first DatiFatture row (with a logo if its file exists),
' customer lines, two axis diagrams with prescription tables from a Visite row, laboratory lines
' for two lenses and a frame, an estimate block and a dated footer with an envelope number. Each
' section is switched on by a checkbox and looks up its row on the shared objConnection with the
' number typed in a matching text box. Most unchecked or unmatched sections print underscore lines
' for filling in by hand. The sections must run top to bottom, because the lens blocks share the
' ty flag and the diagram block reuses rigastampa as a TABO/Inter flag.
Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All positions are fixed numbers in the event's Graphics page units, which for printing
    ''' default to hundredths of an inch. The layout never reads e.MarginBounds, and HasMorePages is
    ''' never set, so each print job produces a single page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Any statement that throws is skipped and the next one runs, so a missing row or a bad
        ' number drops only that piece of text and the page still prints.
        On Error Resume Next

        ' Every command below runs on this connection, so it is opened here if it is closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' cmb and dtrb are reused by the count queries. Each count decides whether the row query
        ' after it may read a row.
        Dim cmb As OleDb.OleDbCommand
        Dim dtrb As OleDb.OleDbDataReader
        ' All five fonts are created on every page and disposed at the end. Because of On Error
        ' Resume Next, a failing statement does not stop the handler from reaching those Dispose
        ' calls.
        Dim arialfont As New Font("Arial", 8)
        Dim arialfontb As New Font("Arial", 11, FontStyle.Bold)
        Dim arialfontn As New Font("Arial", 10)
        Dim arialfontg As New Font("Arial", 16, FontStyle.Bold)
        Dim arialfontdati As New Font("Arial", 7, FontStyle.Bold)

        ' vafondi holds the weekday names for the footer. It is filled just before the footer is
        ' drawn.
        Dim vafondi As String()
        ' imm holds the customer ID as an integer, taken from TextBox1.
        Dim imm As Integer
        ' rigastampa holds each text line before it is drawn. In the diagram block it also carries
        ' the "T"/"I" result that is read later to mirror the right-hand axis.
        Dim rigastampa As String = ""
        Dim sql As String
        ' ty is 0 until the first lens block finds a treatment. It then becomes 1 and stops the
        ' second lens block from drawing its treatment.
        Dim ty As Integer = 0

        'Rettangolo sinistra
        e.Graphics.DrawLine(Pens.Black, 50, 90, 450, 90)
        ' The box spans x 50 to 450 and y 90 to 160. It frames the customer lines drawn at y 100,
        ' 120 and 140.
        e.Graphics.DrawLine(Pens.Black, 50, 160, 450, 160)
        e.Graphics.DrawLine(Pens.Black, 50, 90, 50, 160)
        e.Graphics.DrawLine(Pens.Black, 450, 90, 450, 160)

        'Tabella sinistra
        e.Graphics.DrawString("  SPH        CYL        ASS", arialfontb, Brushes.Black, 50, 315)
        ' Four horizontal lines at y 340, 365, 390 and 415 make three rows 25 high. The values are
        ' drawn into them at y 345, 370 and 395.
        e.Graphics.DrawLine(Pens.Black, 50, 340, 240, 340)
        e.Graphics.DrawLine(Pens.Black, 50, 365, 240, 365)
        e.Graphics.DrawLine(Pens.Black, 50, 390, 240, 390)
        e.Graphics.DrawLine(Pens.Black, 50, 415, 240, 415)
        e.Graphics.DrawLine(Pens.Black, 50, 340, 50, 415)
        ' The dividers at x 113 and 176 split the 190-wide table into three columns of about 63
        ' each, for SPH, CYL and ASS.
        e.Graphics.DrawLine(Pens.Black, 113, 340, 113, 415)
        e.Graphics.DrawLine(Pens.Black, 176, 340, 176, 415)
        e.Graphics.DrawLine(Pens.Black, 240, 340, 240, 415)

        'Tabella destra
        e.Graphics.DrawString("  SPH        CYL        ASS", arialfontb, Brushes.Black, 260, 315)
        ' The right table repeats the left one shifted 210 to the right: x 260 to 450, with
        ' dividers at 323 and 386.
        e.Graphics.DrawLine(Pens.Black, 260, 340, 450, 340)
        e.Graphics.DrawLine(Pens.Black, 260, 365, 450, 365)
        e.Graphics.DrawLine(Pens.Black, 260, 390, 450, 390)
        e.Graphics.DrawLine(Pens.Black, 260, 415, 450, 415)
        e.Graphics.DrawLine(Pens.Black, 260, 340, 260, 415)
        e.Graphics.DrawLine(Pens.Black, 323, 340, 323, 415)
        e.Graphics.DrawLine(Pens.Black, 386, 340, 386, 415)
        e.Graphics.DrawLine(Pens.Black, 450, 340, 450, 415)

        ' L, M and V sit at x 242, in the 20-unit gap between the two tables, so each letter
        ' labels the same row of both tables.
        e.Graphics.DrawString("L", arialfontb, Brushes.Black, 242, 345)
        e.Graphics.DrawString("M", arialfontb, Brushes.Black, 242, 370)
        e.Graphics.DrawString("V", arialfontb, Brushes.Black, 242, 395)

        'Verifico quante fatture vi sono
        sql = "Select count(*) FROM DatiFatture"
        ' The count is read first, so the header row is only read when the table has at least one
        ' row.
        cmb = New OleDb.OleDbCommand(sql, objConnection)
        dtrb = cmb.ExecuteReader
        dtrb.Read()

        ' The count is converted implicitly from the reader's value to Integer.
        Dim nro As Integer = dtrb.Item(0)
        dtrb.Close()

        ' With an empty DatiFatture table, no header is printed at all.
        If nro > 0 Then

            sql = "Select * FROM DatiFatture"
            Dim cmd As OleDb.OleDbCommand
            Dim dtr As OleDb.OleDbDataReader
            cmd = New OleDb.OleDbCommand(sql, objConnection)
            dtr = cmd.ExecuteReader
            ' Only the first row returned is used. Further rows are ignored.
            dtr.Read()
            Dim persLogo As String = dtr.Item(10)
            ' The logo path comes from column 10. When the file exists, the header moves right to
            ' x=155 in the small font to leave room for the image. Otherwise it is printed bold at
            ' x=50.
            If System.IO.File.Exists(persLogo) Then
                Dim Logo As Image = Bitmap.FromFile(persLogo)
                ' The logo is stretched into a 100 by 50 box at 50,35. The header text therefore
                ' starts at x 155, just past the box's right edge at 150.
                e.Graphics.DrawImage(Logo, 50, 35, 100, 50)
                ' Image.FromFile keeps the file open until the image is disposed, so the file is
                ' released right after drawing.
                Logo.Dispose()

                rigastampa = dtr.Item(1).ToString
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 155, 35)

                ' Columns 2, 3 and 5 are joined in that order around " N° ". Changing the table's
                ' column order changes this line.
                rigastampa = dtr.Item(2).ToString & " N° " & dtr.Item(3).ToString & " " & dtr.Item(5).ToString
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 155, 55)
                ' The reader is closed in both branches before the next command runs on the same
                ' connection.
                dtr.Close()
            Else
                rigastampa = dtr.Item(1).ToString
                e.Graphics.DrawString(rigastampa, arialfontb, Brushes.Black, 50, 35)

                rigastampa = dtr.Item(2).ToString & " N° " & dtr.Item(3).ToString & " " & dtr.Item(5).ToString
                e.Graphics.DrawString(rigastampa, arialfontb, Brushes.Black, 50, 55)
                dtr.Close()
            End If

        End If

        ' VB converts TextBox1's text to a number for the comparison with 0. With And, both
        ' conditions are always evaluated.
        If CheckBox1.Checked = True And TextBox1.Text <> 0 Then
            ' CheckBox12 prints only the ID and skips the customer lookup.
            If CheckBox12.Checked Then
                rigastampa = "Cliente ID: " & TextBox1.Text
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 100)
            Else
                ' CInt keeps the value spliced into the SQL text to an integer.
                imm = CInt(TextBox1.Text)

                ' The WHERE clause uses the ID typed in TextBox1, so a single Anagrafica row is
                ' expected.
                sql = "SELECT * FROM Anagrafica WHERE ID=" & imm & ""

                Dim cmd As OleDb.OleDbCommand
                Dim dtr As OleDb.OleDbDataReader
                cmd = New OleDb.OleDbCommand(sql, objConnection)
                dtr = cmd.ExecuteReader
                dtr.Read()

                ' Columns 2 and 3 are joined with one space after "Signor: ".
                rigastampa = "Signor: " & dtr.Item(2).ToString & " " & dtr.Item(3).ToString & ""
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 100)

                ' Columns 8, 9, 7, 31 and 20 are positions in SELECT *, so the column order of
                ' Anagrafica decides what is printed here.
                rigastampa = "Indirizzo: Via " & dtr.Item(8).ToString & " N°" & dtr.Item(9).ToString & " - " & dtr.Item(7).ToString & " (" & dtr.Item(31).ToString & ")"
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 120)

                ' The city line repeats columns 7 and 31 from the address line and adds the phone
                ' number from column 20.
                rigastampa = "Città:" & dtr.Item(7).ToString & " (" & dtr.Item(31).ToString & ")" & "    TEL:" & dtr.Item(20).ToString
                e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 140)

                dtr.Close()
            End If

        Else
            ' The blank form has only two lines. The y 140 line stays empty.
            rigastampa = "Signor:__________________________________________________"
            e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 100)

            rigastampa = "Indirizzo:_______________________________________________"
            e.Graphics.DrawString(rigastampa, arialfont, Brushes.Black, 60, 120)

        End If

        ' CheckBox2 fills the diagrams and tables from the Visite row whose ID is typed in
        ' TextBox2.
        If CheckBox2.Checked = True Then
            ' The diagram images are drawn first so the axis lines end up on top of them.
            e.Graphics.DrawImage(schedaCliente.PictureBox6.Image, 55, 170, 195, 105)
            e.Graphics.DrawImage(schedaCliente.PictureBox7.Image, 260, 170, 195, 105)


            'Verifico che l'ID sia presente
            sql = "Select count(*) FROM Visite WHERE ID=?"

            cmb = New OleDb.OleDbCommand(sql, objConnection)
            ' Val reads the leading number of the text and gives 0 when there is none.
            cmb.Parameters.AddWithValue("?", Val(TextBox2.Text))
            dtrb = cmb.ExecuteReader
            dtrb.Read()

            ' nr is the number of Visite rows with that ID. Zero sends the block to the empty
            ' values below.
            Dim nr As Integer = dtrb.Item(0)
            dtrb.Close()

            ' assedx drives the left diagram and assesx the right one. Both are axis angles in
            ' degrees.
            Dim assedx As Double
            Dim assesx As Double

            ' The dl_ strings are drawn as they are into the table cells. The letter after Sfera,
            ' Cilindro, Asse or DI is the eye, D or S. The last letter is the row, L, M or V.
            Dim dl_SferaDL As String
            Dim dl_SferaDM As String
            Dim dl_SferaDV As String
            Dim dl_SferaSL As String
            Dim dl_SferaSM As String
            Dim dl_SferaSV As String
            Dim dl_CilindroDL As String
            Dim dl_CilindroDM As String
            Dim dl_CilindroDV As String
            Dim dl_CilindroSL As String
            Dim dl_CilindroSM As String
            Dim dl_CilindroSV As String
            Dim dl_AsseDL As String
            Dim dl_AsseDM As String
            Dim dl_AsseDV As String
            Dim dl_AsseSL As String
            Dim dl_AsseSM As String
            Dim dl_AsseSV As String
            Dim dl_DIDL As String
            Dim dl_DIDM As String
            Dim dl_DIDV As String
            Dim dl_DISL As String
            Dim dl_DISM As String
            Dim dl_DISV As String
            ' osx and osy hold the stored point that the right-hand axis end point is compared
            ' with to choose TABO or Inter.
            Dim osx As Integer
            Dim osy As Integer

            If nr > 0 Then

                'Carica dati vecchia visita
                '==========================
                sql = "Select "

                ' Each row's triple is Sfera, Cilindro, Asse. The reader index is therefore 3
                ' times the row plus 0, 1 or 2: DL is 0 to 2, DM 3 to 5, DV 6 to 8, SL 9 to 11, SM
                ' 12 to 14 and SV 15 to 17. DI follows at 18 to 23, then OSX at 24 and OSY at 25.
                sql = sql & "SferaDL,CilindroDL,AsseDL,"
                sql = sql & "SferaDM,CilindroDM,AsseDM,"
                sql = sql & "SferaDV,CilindroDV,AsseDV,"

                sql = sql & "SferaSL,CilindroSL,AsseSL,"
                sql = sql & "SferaSM,CilindroSM,AsseSM,"
                sql = sql & "SferaSV,CilindroSV,AsseSV,"

                sql = sql & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "

                sql = sql & "FROM Visite WHERE ID=?"

                Dim cmdb As OleDb.OleDbCommand
                Dim dtrc As OleDb.OleDbDataReader
                cmdb = New OleDb.OleDbCommand(sql, objConnection)
                ' The same TextBox2 value as in the count query is bound to the single ?
                ' placeholder.
                cmdb.Parameters.AddWithValue("?", Val(TextBox2.Text))
                dtrc = cmdb.ExecuteReader
                dtrc.Read()

                ' For the first diagram the axis is the first non-zero of columns 2, 5 and 8
                ' (AsseDL, AsseDM, AsseDV), and 0 if all are zero. The text is compared
                ' numerically with 0.
                If dtrc.Item(2).ToString = 0 Then
                    If dtrc.Item(5).ToString = 0 Then

                        If dtrc.Item(8).ToString = 0 Then
                            assedx = 0
                        Else
                            ' The column text is converted to Double on assignment, so the axis
                            ' can be used in the trigonometry below.
                            assedx = dtrc.Item(8).ToString
                        End If
                    Else
                        assedx = dtrc.Item(5).ToString
                    End If
                Else
                    assedx = dtrc.Item(2).ToString
                End If

                ' The same fallback applies to columns 11, 14 and 17 (AsseSL, AsseSM, AsseSV) for
                ' the second diagram.
                If dtrc.Item(11).ToString = 0 Then
                    If dtrc.Item(14).ToString = 0 Then
                        If dtrc.Item(17).ToString = 0 Then
                            assesx = 0
                        Else
                            assesx = dtrc.Item(17).ToString
                        End If
                    Else
                        assesx = dtrc.Item(14).ToString
                    End If
                Else
                    assesx = dtrc.Item(11).ToString
                End If

                ' The indexes follow the column order of the SELECT above. Changing that list
                ' means changing these indexes too.
                dl_SferaDL = dtrc.Item(0)
                dl_SferaDM = dtrc.Item(3)
                dl_SferaDV = dtrc.Item(6)
                dl_SferaSL = dtrc.Item(9)
                dl_SferaSM = dtrc.Item(12)
                dl_SferaSV = dtrc.Item(15)
                dl_CilindroDL = dtrc.Item(1)
                dl_CilindroDM = dtrc.Item(4)
                dl_CilindroDV = dtrc.Item(7)
                dl_CilindroSL = dtrc.Item(10)
                dl_CilindroSM = dtrc.Item(13)
                dl_CilindroSV = dtrc.Item(16)
                dl_AsseDL = dtrc.Item(2)
                dl_AsseDM = dtrc.Item(5)
                dl_AsseDV = dtrc.Item(8)
                dl_AsseSL = dtrc.Item(11)
                dl_AsseSM = dtrc.Item(14)
                dl_AsseSV = dtrc.Item(17)
                dl_DIDL = dtrc.Item(18)
                dl_DIDM = dtrc.Item(19)
                dl_DIDV = dtrc.Item(20)
                dl_DISL = dtrc.Item(21)
                dl_DISM = dtrc.Item(22)
                dl_DISV = dtrc.Item(23)
                ' OSX and OSY are held in the unscaled diagram coordinates used by the comparisons
                ' below.
                osx = dtrc.Item(24)
                osy = dtrc.Item(25)

                dtrc.Close()
            Else
                ' With no visit, both axes are 0, so both diagram lines collapse onto their
                ' centres.
                assedx = 0
                assesx = 0

                ' Empty strings leave the table cells blank and make each DI line below print its
                ' underscore form.
                dl_SferaDL = ""
                dl_SferaDM = ""
                dl_SferaDV = ""
                dl_SferaSL = ""
                dl_SferaSM = ""
                dl_SferaSV = ""
                dl_CilindroDL = ""
                dl_CilindroDM = ""
                dl_CilindroDV = ""
                dl_CilindroSL = ""
                dl_CilindroSM = ""
                dl_CilindroSV = ""
                dl_AsseDL = ""
                dl_AsseDM = ""
                dl_AsseDV = ""
                dl_AsseSL = ""
                dl_AsseSM = ""
                dl_AsseSV = ""
                dl_DIDL = ""
                dl_DIDM = ""
                dl_DIDV = ""
                dl_DISL = ""
                dl_DISM = ""
                dl_DISV = ""
            End If


            ' The DX variables are page coordinates of the drawn end points. x2SX and y2SX are the
            ' unscaled end point of the right-hand axis, used only for the TABO/Inter comparison.
            Dim x1DX, y1DX, x2DX, y2DX, x2SX, y2SX As Integer

            ' The angle is turned into radians. Its sine moves the end point up and its cosine
            ' moves it right.
            Dim dxDX As Object = Math.Sin((Math.PI * assedx) / 180)
            Dim dyDX As Object = Math.Cos((Math.PI * assedx) / 180)
            Dim dzDX As Object = Math.Cos(Math.PI / 2)

            ' The diagram image is modelled as a centre at 83,88 with a reach of 80 across and 88
            ' up. Int truncates, then the point is scaled by 1.19 and 1.1 and moved by 55,170. For
            ' axis 90, cos is about 0 and sin is 1, so x = 83*1.19+55 ≈ 154 and y = 0*1.1+170 =
            ' 170: a vertical line to the box's top.
            x1DX = CType(Int(83 + (dyDX * 80)) * 1.19 + 55, Integer)
            y1DX = CType(Int(88 - (dxDX * 88)) * 1.1 + 170, Integer)

            ' 154,267 is the scaled centre of the left diagram, since 83*1.19+55 ≈ 154 and
            ' 88*1.1+170 ≈ 267.
            If assedx = 0 Then
                x1DX = 154
                y1DX = 267
            End If

            ' The line always starts at the left centre. For axis 0 it has zero length.
            e.Graphics.DrawLine(Pens.Blue, 154, 267, x1DX, y1DX)

            ' The right-hand axis uses the same formulas with assesx.
            Dim dxSX As Object = Math.Sin((Math.PI * assesx) / 180)
            Dim dySX As Object = Math.Cos((Math.PI * assesx) / 180)
            Dim dzSX As Object = Math.Cos(Math.PI / 2)

            ' The TABO/Inter choice compares the unscaled end point of this axis with the stored
            ' OSX,OSY. Axis 0 uses the centre (83,88). CType rounds here, while the drawing below
            ' truncates with Int first, so the two can differ by a pixel.
            If assesx = 0 Then
                x2SX = CType(83, Integer)
                y2SX = CType(88, Integer)

                If x2SX = osx And y2SX = osy Then
                    e.Graphics.DrawString(" TABO ", arialfontb, Brushes.Black, 225, 170)
                    ' rigastampa is reused here as a flag, "T" or "I", and read again below.
                    rigastampa = "T"
                Else
                    e.Graphics.DrawString("Inter.", arialfontb, Brushes.Black, 225, 170)
                    rigastampa = "I"
                End If
            Else
                ' CType rounds the unscaled end point without Int. For axis 90 it gives 83,0,
                ' which must match the stored OSX,OSY exactly for TABO.
                x2SX = CType(83 + (dySX * 80), Integer)
                y2SX = CType(88 - (dxSX * 88), Integer)

                If x2SX = osx And y2SX = osy Then
                    e.Graphics.DrawString(" TABO ", arialfontb, Brushes.Black, 225, 170)
                    rigastampa = "T"
                Else
                    e.Graphics.DrawString("Inter.", arialfontb, Brushes.Black, 225, 170)
                    rigastampa = "I"
                End If
            End If

            ' The axis from assesx is drawn in the right-hand box, which has offset 260 and centre
            ' 83*1.19+260 ≈ 359, 267.
            x2DX = CType(Int(83 + (dySX * 80)) * 1.19 + 260, Integer)
            y2DX = CType(Int(88 - (dxSX * 88)) * 1.1 + 170, Integer)

            ' For "I" the axis becomes 180 minus itself and the cosine is negated, which mirrors x
            ' about the centre while y stays the same. For axis 30, "T" ends at about 441,218 and
            ' "I" at about 275,218.
            If rigastampa = "I" Then
                ' Mirroring uses the negated cosine computed just below. The sine is unchanged, so
                ' the y of the end point does not move.
                assesx = 180 - assesx
                dySX = dySX * -1
                ' An axis of 0 sets the end point on the centre, so a zero-length line is drawn.
                If assesx = 180 Then
                    x2DX = 359
                    y2DX = 267
                Else
                    x2DX = CType(Int(83 + (dySX * 80)) * 1.19 + 260, Integer)
                    y2DX = CType(Int(88 - (dxSX * 88)) * 1.1 + 170, Integer)
                End If
            Else
                If assesx = 0 Then
                    x2DX = 359
                    y2DX = 267
                Else
                    x2DX = CType(Int(83 + (dySX * 80)) * 1.19 + 260, Integer)
                    y2DX = CType(Int(88 - (dxSX * 88)) * 1.1 + 170, Integer)
                End If

            End If

            ' The right line starts at the scaled centre of the right box, 359,267.
            e.Graphics.DrawLine(Pens.Blue, 359, 267, x2DX, y2DX)

            'DATI Occhio DX
            '--------------
            e.Graphics.DrawString(dl_SferaDL, arialfont, Brushes.Black, 120 - (dl_SferaDL.ToString.Length * 10), 345)
            ' Each value is placed 10 units left of a fixed x per character, so longer text starts
            ' further left. For example, "-1,25" (5 characters) starts at 120-50 = 70. The fixed x
            ' positions are 120, 180 and 230 in the left table, and y 345, 370 and 395 match rows
            ' L, M and V.
            e.Graphics.DrawString(dl_CilindroDL, arialfont, Brushes.Black, 180 - (dl_CilindroDL.ToString.Length * 10), 345)
            e.Graphics.DrawString(dl_AsseDL, arialfont, Brushes.Black, 230 - (dl_AsseDL.ToString.Length * 10), 345)
            e.Graphics.DrawString(dl_SferaDM, arialfont, Brushes.Black, 120 - (dl_SferaDM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_CilindroDM, arialfont, Brushes.Black, 180 - (dl_CilindroDM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_AsseDM, arialfont, Brushes.Black, 230 - (dl_AsseDM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_SferaDV, arialfont, Brushes.Black, 120 - (dl_SferaDV.ToString.Length * 10), 395)
            e.Graphics.DrawString(dl_CilindroDV, arialfont, Brushes.Black, 180 - (dl_CilindroDV.ToString.Length * 10), 395)
            e.Graphics.DrawString(dl_AsseDV, arialfont, Brushes.Black, 230 - (dl_AsseDV.ToString.Length * 10), 395)

            'DATI Occhio SX
            '--------------
            e.Graphics.DrawString(dl_SferaSL, arialfont, Brushes.Black, 330 - (dl_SferaSL.ToString.Length * 10), 345)
            ' The right table uses the same rule with x 330, 390 and 440, which is 210 further
            ' right.
            e.Graphics.DrawString(dl_CilindroSL, arialfont, Brushes.Black, 390 - (dl_CilindroSL.ToString.Length * 10), 345)
            e.Graphics.DrawString(dl_AsseSL, arialfont, Brushes.Black, 440 - (dl_AsseSL.ToString.Length * 10), 345)
            e.Graphics.DrawString(dl_SferaSM, arialfont, Brushes.Black, 330 - (dl_SferaSM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_CilindroSM, arialfont, Brushes.Black, 390 - (dl_CilindroSM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_AsseSM, arialfont, Brushes.Black, 440 - (dl_AsseSM.ToString.Length * 10), 370)
            e.Graphics.DrawString(dl_SferaSV, arialfont, Brushes.Black, 330 - (dl_SferaSV.ToString.Length * 10), 395)
            e.Graphics.DrawString(dl_CilindroSV, arialfont, Brushes.Black, 390 - (dl_CilindroSV.ToString.Length * 10), 395)
            e.Graphics.DrawString(dl_AsseSV, arialfont, Brushes.Black, 440 - (dl_AsseSV.ToString.Length * 10), 395)

            'DI (L) DX:____ SX:____
            'DI (V) DX:____ SX:____
            If dl_DIDL <> "" And dl_DISL <> "" Then
                ' The four conditions cover every empty/non-empty pair, so exactly one DI (L) line
                ' prints. For example, DIDL "32" with an empty DISL prints "DI (L) DX:32 ;
                ' SX:____".
                e.Graphics.DrawString("DI (L) DX:" & dl_DIDL & " ; SX:" & dl_DISL, arialfontb, Brushes.Black, 50, 280)
            End If
            If dl_DIDL = "" And dl_DISL <> "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:" & dl_DISL, arialfontb, Brushes.Black, 50, 280)
            End If
            If dl_DIDL <> "" And dl_DISL = "" Then
                e.Graphics.DrawString("DI (L) DX:" & dl_DIDL & " ; SX:____", arialfontb, Brushes.Black, 50, 280)
            End If
            If dl_DIDL = "" And dl_DISL = "" Then
                e.Graphics.DrawString("DI (L) DX:____ ; SX:____", arialfontb, Brushes.Black, 50, 280)
            End If
            ' The same four cases decide the DI (V) line, drawn at x 260 beside the L line.
            If dl_DIDV <> "" And dl_DISV <> "" Then
                e.Graphics.DrawString("DI (V) DX:" & dl_DIDV & " ; SX:" & dl_DISV, arialfontb, Brushes.Black, 260, 280)
            End If
            If dl_DIDV = "" And dl_DISV <> "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:" & dl_DISV, arialfontb, Brushes.Black, 260, 280)
            End If
            If dl_DIDV <> "" And dl_DISV = "" Then
                e.Graphics.DrawString("DI (V) DX:" & dl_DIDV & " ; SX:____", arialfontb, Brushes.Black, 260, 280)
            End If
            If dl_DIDV = "" And dl_DISV = "" Then
                e.Graphics.DrawString("DI (V) DX:____ ; SX:____", arialfontb, Brushes.Black, 260, 280)
            End If
        Else
            ' With no visit chosen, the empty diagrams and blank DI lines are printed instead.
            e.Graphics.DrawImage(schedaCliente.PictureBox6.Image, 55, 170, 195, 105)
            e.Graphics.DrawImage(schedaCliente.PictureBox7.Image, 260, 170, 195, 105)

            e.Graphics.DrawString("DI (L) DX:____ ; SX:____", arialfontb, Brushes.Black, 50, 280)
            e.Graphics.DrawString("DI (V) DX:____ ; SX:____", arialfontb, Brushes.Black, 260, 280)
            ' This combined label starts at x 210 rather than 225, leaving room for its longer
            ' text.
            e.Graphics.DrawString("Inter./TABO", arialfontb, Brushes.Black, 210, 170)

        End If

        ' This heading sits above the lens, treatment and frame lines at y 455 to 580.
        e.Graphics.DrawString("Istruzioni per il laboratorio", arialfontb, Brushes.Black, 160, 430)

        'LAVORAZIONE LENTE DESTRA 

        If CheckBox4.Checked = True Then
            ' CheckBox4 looks up the first lens in DettaglioLenteDX by the number in TextBox4. Val
            ' gives 0 for text that has no leading number.
            sql = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=?"

            Dim cmdc As OleDb.OleDbCommand
            Dim dtrc As OleDb.OleDbDataReader

            cmdc = New OleDb.OleDbCommand(sql, objConnection)
            cmdc.Parameters.AddWithValue("?", Val(TextBox4.Text))
            dtrc = cmdc.ExecuteReader()
            dtrc.Read()

            Dim mmy As Integer = dtrc.Item(0)
            dtrc.Close()

            If mmy > 0 Then

                sql = "SELECT * FROM DettaglioLenteDX WHERE Lente=?"

                Dim cmdc1 As OleDb.OleDbCommand
                Dim dtrc1 As OleDb.OleDbDataReader

                cmdc1 = New OleDb.OleDbCommand(sql, objConnection)
                cmdc1.Parameters.AddWithValue("?", Val(TextBox4.Text))
                dtrc1 = cmdc1.ExecuteReader()
                dtrc1.Read()

                ' Column 2 is the lens type and column 5 the treatment. A found lens prints no
                ' Note line. Only the blank forms draw one at y 530.
                e.Graphics.DrawString("Lente DX Tipo:" & dtrc1.Item(2).ToString, arialfont, Brushes.Black, 50, 455)
                e.Graphics.DrawString("Trattamento Tipo:" & dtrc1.Item(5).ToString, arialfont, Brushes.Black, 50, 505)
                ' ty records that the first lens had a treatment. The second lens block then
                ' leaves its treatment off the shared line at y=505, so this block must run first.
                If dtrc1.Item(5).ToString <> "" Then ty = 1
                ' With the estimate checked, the first lens type is printed again in the estimate
                ' area.
                If CheckBox3.Checked = True Then e.Graphics.DrawString("Lente DX Tipo:" & dtrc1.Item(2).ToString, arialfont, Brushes.Black, 50, 615)

                dtrc1.Close()
            Else
                ' The first lens's blank set uses y 455, 505 and 530. The second lens uses 480,
                ' 505 and 555, so the two sets interleave.
                e.Graphics.DrawString("Lente DX Tipo:____________________________________________", arialfont, Brushes.Black, 50, 455)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", arialfont, Brushes.Black, 50, 505)
                e.Graphics.DrawString("Lente DX Note:___________________________________________", arialfont, Brushes.Black, 50, 530)
            End If

        Else
            e.Graphics.DrawString("Lente DX Tipo:____________________________________________", arialfont, Brushes.Black, 50, 455)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", arialfont, Brushes.Black, 50, 505)
            e.Graphics.DrawString("Lente DX Note:___________________________________________", arialfont, Brushes.Black, 50, 530)

        End If

        'LAVORAZIONE LENTE SINISTRA 

        If CheckBox5.Checked = True Then
            ' CheckBox5 looks up the second lens in DettaglioLenteSX by the number in TextBox5,
            ' following the same count-then-read pattern as the first lens.
            sql = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=?"
            Dim cmdd As OleDb.OleDbCommand
            Dim dtrd As OleDb.OleDbDataReader

            cmdd = New OleDb.OleDbCommand(sql, objConnection)
            cmdd.Parameters.AddWithValue("?", Val(TextBox5.Text))
            dtrd = cmdd.ExecuteReader()
            dtrd.Read()

            Dim myy As Integer = dtrd.Item(0)
            dtrd.Close()

            If myy > 0 Then


                sql = "SELECT * FROM DettaglioLenteSX WHERE Lente=?"

                Dim cmdc1 As OleDb.OleDbCommand
                Dim dtrc1 As OleDb.OleDbDataReader

                cmdc1 = New OleDb.OleDbCommand(sql, objConnection)
                cmdc1.Parameters.AddWithValue("?", Val(TextBox5.Text))
                dtrc1 = cmdc1.ExecuteReader()
                dtrc1.Read()

                ' The second lens type goes at y 480, between the first lens type at 455 and the
                ' shared treatment line at 505.
                e.Graphics.DrawString("Lente SX Tipo:" & dtrc1.Item(2).ToString, arialfont, Brushes.Black, 50, 480)
                ' Drawn at the same position as the first lens's treatment line, which already
                ' printed only the "Trattamento Tipo:" prefix when ty is 0.
                If ty = 0 Then e.Graphics.DrawString("Trattamento Tipo:" & dtrc1.Item(5).ToString, arialfont, Brushes.Black, 50, 505)

                dtrc1.Close()
            Else
                e.Graphics.DrawString("Lente SX Tipo:____________________________________________", arialfont, Brushes.Black, 50, 480)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", arialfont, Brushes.Black, 50, 505)
                e.Graphics.DrawString("Lente SX Note:___________________________________________", arialfont, Brushes.Black, 50, 555)
            End If

        Else
            e.Graphics.DrawString("Lente SX Tipo:____________________________________________", arialfont, Brushes.Black, 50, 480)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", arialfont, Brushes.Black, 50, 505)
            e.Graphics.DrawString("Lente SX Note:___________________________________________", arialfont, Brushes.Black, 50, 555)

        End If

        'MONTATURA 

        If CheckBox6.Checked = True Then
            ' CheckBox6 looks up the frame in montature by the number in TextBox12.
            sql = "SELECT count(*) FROM montature WHERE ID=?"
            Dim cmd As OleDb.OleDbCommand
            Dim dtr As OleDb.OleDbDataReader

            cmd = New OleDb.OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("?", Val(TextBox12.Text))
            dtr = cmd.ExecuteReader()
            dtr.Read()

            Dim my As Integer = dtr.Item(0)
            dtr.Close()

            ' When the frame ID is not found, nothing is printed at y=580.
            If my > 0 Then

                ' Only Modello and Linea are selected, so they are reader indexes 0 and 1.
                sql = "SELECT Modello,Linea FROM montature WHERE ID=?"
                Dim cmd1 As OleDb.OleDbCommand
                Dim dtr1 As OleDb.OleDbDataReader

                cmd1 = New OleDb.OleDbCommand(sql, objConnection)
                cmd1.Parameters.AddWithValue("?", Val(TextBox12.Text))
                dtr1 = cmd1.ExecuteReader()
                dtr1.Read()

                ' The four conditions cover every empty/non-empty pair, and underscores stand in
                ' for the empty part. For example, an empty Linea prints "Montatura Tipo:
                ' <Modello> - ______________________".
                If dtr1.Item(0) <> "" And dtr1.Item(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & dtr1.Item(0) & " - " & dtr1.Item(1), arialfont, Brushes.Black, 50, 580)
                End If
                If dtr1.Item(0) = "" And dtr1.Item(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: ______________________ - " & dtr1.Item(1), arialfont, Brushes.Black, 50, 580)
                End If
                If dtr1.Item(0) <> "" And dtr1.Item(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & dtr1.Item(0) & " - ______________________", arialfont, Brushes.Black, 50, 580)
                End If
                If dtr1.Item(0) = "" And dtr1.Item(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo:___________________________________________", arialfont, Brushes.Black, 50, 580)
                End If

                dtr1.Close()

            End If
        Else
            e.Graphics.DrawString("Montatura Tipo:___________________________________________", arialfont, Brushes.Black, 50, 580)
        End If

        ' The estimate heading is always printed. CheckBox3 only decides whether amounts or blank
        ' lines follow.
        e.Graphics.DrawString("Preventivo", arialfontb, Brushes.Black, 220, 610)

        ' CheckBox3 also decides, in the first lens block, whether the first lens type is repeated
        ' at y 615.
        If CheckBox3.Checked = True Then
            Dim sss As String = ""

            sss = ""
            ' Pads a price typed with a comma decimal separator. "12,5" gets "0", "12," gets "00",
            ' and "12" or "12,5,3" gets ",00". "12,50" is left unchanged.
            If UBound(Split(TextBox6.Text, ",")) = 1 Then
                ' LastIndexOf(",") equal to Length-2 means one digit after the comma. Equal to
                ' Length-1 means the comma is the last character.
                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox6.Text.LastIndexOf(",") = TextBox6.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                ' An empty box also reaches this branch, since Split of an empty string gives one
                ' element. It prints "€ ,00".
                sss = ",00"
            End If
            e.Graphics.DrawString("Montatura.........€ " & TextBox6.Text & sss, arialfont, Brushes.Black, 200, 635)

            ' TextBox7, TextBox8, TextBox9, TextBox10 and TextBox11 go through the same padding.
            ' Only the box, the label and the y position change, in steps of 15 from 635.
            sss = ""
            If UBound(Split(TextBox7.Text, ",")) = 1 Then
                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox7.Text.LastIndexOf(",") = TextBox7.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Lente DX..........€ " & TextBox7.Text & sss, arialfont, Brushes.Black, 200, 650)


            sss = ""
            If UBound(Split(TextBox8.Text, ",")) = 1 Then
                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox8.Text.LastIndexOf(",") = TextBox8.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Lente SX..........€ " & TextBox8.Text & sss, arialfont, Brushes.Black, 200, 665)

            sss = ""
            If UBound(Split(TextBox9.Text, ",")) = 1 Then
                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox9.Text.LastIndexOf(",") = TextBox9.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Trattamento......€ " & TextBox9.Text & sss, arialfont, Brushes.Black, 200, 680)

            sss = ""
            If UBound(Split(TextBox10.Text, ",")) = 1 Then
                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox10.Text.LastIndexOf(",") = TextBox10.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Lavorazione.....€ " & TextBox10.Text & sss, arialfont, Brushes.Black, 200, 695)

            sss = ""
            ' totale is the sum of the five amounts. The deposit in TextBox11 is not part of it.
            Dim totale As Double
            ' The amounts and the Split(...,",") checks both depend on the current culture using a comma
            ' as the decimal separator.
            totale = Importo(TextBox6.Text) + Importo(TextBox7.Text) + Importo(TextBox8.Text) + Importo(TextBox9.Text) + Importo(TextBox10.Text)

            ' The Double is converted to text with the current culture before splitting, so it has
            ' a comma only if it has a fractional part.
            If UBound(Split(totale * 1, ",")) = 1 Then
                ' A total with one decimal digit gets "0". For example, 120,5 prints "120,50".
                If (totale * 1).ToString.LastIndexOf(",") = (totale * 1).ToString.Length - 2 Then
                    sss = "0"
                Else
                    If (totale * 1).ToString.Substring(0, (totale * 1).ToString.IndexOf(",") + 2).LastIndexOf(",") = (totale * 1).ToString.Substring(0, (totale * 1).ToString.IndexOf(",") + 2).Length - 1 Then
                        sss = "00"
                    Else
                        sss = ""
                    End If
                End If

            Else
                ' A whole total has no comma in its text and gets ",00". For example, 120 prints
                ' "120,00".
                sss = ",00"
            End If
            ' totale.ToString uses the current culture, which is the same text the checks above
            ' examined.
            e.Graphics.DrawString("Totale...............€ " & totale.ToString & sss, arialfont, Brushes.Black, 200, 710)

            sss = ""
            If UBound(Split(TextBox11.Text, ",")) = 1 Then
                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 2 Then
                    sss = "0"
                End If
                If TextBox11.Text.LastIndexOf(",") = TextBox11.Text.Length - 1 Then
                    sss = "00"
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Acconto...........€ " & TextBox11.Text & sss, arialfont, Brushes.Black, 200, 725)

            sss = ""
            ' Saldo is the total minus the deposit, e.g. 120,5 - 50 = 70,5. The subtraction is
            ' recomputed wherever it is used.
            If UBound(Split((totale - (CDbl(TextBox11.Text) * 1)), ",")) = 1 Then
                ' The balance gets the same padding rules as the total. With a total of 120,5 and
                ' a deposit of 50, it prints "Saldo ... € 70,50".
                If (totale - (CDbl(TextBox11.Text) * 1)).ToString.LastIndexOf(",") = (totale - (CDbl(TextBox11.Text) * 1)).ToString.Length - 2 Then
                    sss = "0"
                Else
                    If (totale - (CDbl(TextBox11.Text) * 1)).ToString.Substring(0, (totale - (CDbl(TextBox11.Text) * 1)).ToString.IndexOf(",") + 2).LastIndexOf(",") = (totale - (CDbl(TextBox11.Text) * 1)).ToString.Substring(0, (totale - (CDbl(TextBox11.Text) * 1)).ToString.IndexOf(",") + 2).Length - 1 Then
                        sss = "00"
                    Else
                        sss = ""
                    End If
                End If
            Else
                sss = ",00"
            End If
            e.Graphics.DrawString("Saldo................€ " & (totale - (CDbl(TextBox11.Text) * 1)) & sss, arialfont, Brushes.Black, 200, 740)
        Else
            ' Without an estimate, all eight amount lines print as blanks, keeping the same
            ' positions as the filled lines.
            e.Graphics.DrawString("Montatura.........€_______,___ ", arialfont, Brushes.Black, 200, 635)
            e.Graphics.DrawString("Lente DX..........€_______,___ ", arialfont, Brushes.Black, 200, 650)
            e.Graphics.DrawString("Lente SX..........€_______,___ ", arialfont, Brushes.Black, 200, 665)
            e.Graphics.DrawString("Trattamento......€_______,___ ", arialfont, Brushes.Black, 200, 680)
            e.Graphics.DrawString("Lavorazione.....€_______,___ ", arialfont, Brushes.Black, 200, 695)
            e.Graphics.DrawString("Totale...............€_______,___ ", arialfont, Brushes.Black, 200, 710)
            e.Graphics.DrawString("Acconto...........€_______,___ ", arialfont, Brushes.Black, 200, 725)
            e.Graphics.DrawString("Saldo................€_______,___ ", arialfont, Brushes.Black, 200, 740)
        End If

        ' The array is indexed by DayOfWeek, where Sunday is 0, so it must start with Sunday.
        vafondi = New String() {"Domenica", "Lunedi", _
           "Martedi", "Mercoledi", "Giovedi", _
           "Venerdi", "Sabato"}
        ' RadioButton3 leaves the envelope number blank, RadioButton1 takes it from TextBox3, and
        ' any other choice takes it from TextBox13.
        If RadioButton3.Checked Then
            ' Keeps the first ten characters of the date text. That is the date without the time
            ' only for cultures with a two-digit day and month and a four-digit year.
            e.Graphics.DrawString("Data : " & vafondi(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° ______", arialfontb, Brushes.Black, 50, 770)
        ElseIf RadioButton1.Checked Then
            ' RadioButton1 takes the envelope number from TextBox3, as typed, with no padding.
            e.Graphics.DrawString("Data : " & vafondi(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox3.Text, arialfontb, Brushes.Black, 50, 770)
        Else
            ' Every other radio choice takes the number from TextBox13.
            e.Graphics.DrawString("Data : " & vafondi(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox13.Text, arialfontb, Brushes.Black, 50, 770)

        End If
        ' Only the fonts created in this handler are disposed. Pens.Black, Pens.Blue and
        ' Brushes.Black are shared system objects and are left alone.
        arialfont.Dispose()
        arialfontb.Dispose()
        arialfontn.Dispose()
        arialfontg.Dispose()
        arialfontdati.Dispose()
    End Sub

End Class
