' Draws one printed page for the PrintDocument1 job. The page holds a shop header from
' DatiFatture, a customer block from Anagrafica, two axis diagrams and two SPH/CYL/ASS grids from
' Visite, lens and frame lines from DettaglioLenteDX, DettaglioLenteSX and montature, a quote
' block worked out from the form's text boxes, and a dated footer. Check boxes and radio buttons
' on the form switch each section on or off. When a section is off, or in most sections when its
' lookup finds no row, underscored blanks are drawn so the sheet can be filled in by hand. Every
' query shares objConnection and counts rows before reading one, and each reader is closed before
' the next command runs.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Any failing statement, such as a missing row, a null column or a bad number in a text
        ' box, is skipped and drawing goes on, so a partial page still prints rather than aborting
        ' the job.
        On Error Resume Next
        ' The handler reuses the form's shared connection, opening it only if closed; it never
        ' closes it again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando As MySqlCommand
        Dim reader As MySqlDataReader


        ' These fonts are built for every page and disposed at the end of the handler; Font is the
        ' small 8pt text face and FontStampaCliente the bold 11pt face used for headings and
        ' labels.
        Dim Font As New Font("Arial", 8)
        Dim FontStampaCliente As New Font("Arial", 11, FontStyle.Bold)
        Dim Font2 As New Font("Arial", 10)
        Dim FontImporto As New Font("Arial", 16, FontStyle.Bold)
        Dim FontTitolo As New Font("Arial", 7, FontStyle.Bold)
        Dim app As String
        Dim count As Integer
        Dim giorni() As String
        Dim selectStr As [String]
        Dim selectCount As [String]
        Dim comando2 As MySqlCommand
        Dim reader2 As MySqlDataReader
        Dim selectCount2 As [String]
        Dim count2 As Integer
        ' Four lines form the customer box from (50,90) to (450,160), which the
        ' Signor/Indirizzo/Città lines at y 100, 120 and 140 sit inside.
        e.Graphics.DrawLine(Pens.Black, 50, 90, 450, 90)
        e.Graphics.DrawLine(Pens.Black, 50, 160, 450, 160)
        e.Graphics.DrawLine(Pens.Black, 50, 90, 50, 160)
        e.Graphics.DrawLine(Pens.Black, 450, 90, 450, 160)
        ' Left grid: three 63-unit columns (50–113–176–240) by three 25-unit rows
        ' (340–365–390–415), headed SPH/CYL/ASS just above at y 315.
        e.Graphics.DrawString("  SPH        CYL        ASS", FontStampaCliente, Brushes.Black, 50, 315)
        e.Graphics.DrawLine(Pens.Black, 50, 340, 240, 340)
        e.Graphics.DrawLine(Pens.Black, 50, 365, 240, 365)
        e.Graphics.DrawLine(Pens.Black, 50, 390, 240, 390)
        e.Graphics.DrawLine(Pens.Black, 50, 415, 240, 415)
        e.Graphics.DrawLine(Pens.Black, 50, 340, 50, 415)
        e.Graphics.DrawLine(Pens.Black, 113, 340, 113, 415)
        e.Graphics.DrawLine(Pens.Black, 176, 340, 176, 415)
        e.Graphics.DrawLine(Pens.Black, 240, 340, 240, 415)
        ' Right grid mirrors the left one shifted to x 260–450, with column splits at 323 and 386.
        e.Graphics.DrawString("  SPH        CYL        ASS", FontStampaCliente, Brushes.Black, 260, 315)
        e.Graphics.DrawLine(Pens.Black, 260, 340, 450, 340)
        e.Graphics.DrawLine(Pens.Black, 260, 365, 450, 365)
        e.Graphics.DrawLine(Pens.Black, 260, 390, 450, 390)
        e.Graphics.DrawLine(Pens.Black, 260, 415, 450, 415)
        e.Graphics.DrawLine(Pens.Black, 260, 340, 260, 415)
        e.Graphics.DrawLine(Pens.Black, 323, 340, 323, 415)
        e.Graphics.DrawLine(Pens.Black, 386, 340, 386, 415)
        e.Graphics.DrawLine(Pens.Black, 450, 340, 450, 415)
        ' The L, M and V letters sit in the 20-unit gap between the grids and label the three rows
        ' at y 345, 370 and 395 that the visit values fill later.
        e.Graphics.DrawString("L", FontStampaCliente, Brushes.Black, 242, 345)
        e.Graphics.DrawString("M", FontStampaCliente, Brushes.Black, 242, 370)
        e.Graphics.DrawString("V", FontStampaCliente, Brushes.Black, 242, 395)
        ' Counting first means Read() below is only called when a row exists; with an empty table
        ' the header is simply left blank.
        selectCount = "Select count(*) FROM DatiFatture"
        comando = New MySqlCommand(selectCount, objConnection)
        reader = comando.ExecuteReader()
        reader.Read()
        count = CInt(reader.Item(0))
        reader.Close()
        If count > 0 Then
            ' Only the first row returned is used; column 10 holds a logo file path and columns 1,
            ' 2, 3 and 5 the header text.
            selectStr = "Select * FROM DatiFatture"
            Dim cmd As MySqlCommand = New MySqlCommand(selectStr, objConnection)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()

            myReader.Read()
            Dim LogoRagSoc As String = CStr(myReader(10))
            ' With a logo on disk it is drawn 100x50 at the top left and the header text moves to
            ' x 155 in the small font; without one the text starts at x 50 in the bold font.
            If File.Exists(LogoRagSoc) Then
                Dim Logo As Image = Image.FromFile(LogoRagSoc)
                e.Graphics.DrawImage(Logo, 50, 35, 100, 50)
                ' Image.FromFile keeps the file open until the image is disposed, so disposing
                ' right after drawing releases the logo file.
                Logo.Dispose()
                app = myReader(1).ToString()
                e.Graphics.DrawString(app, Font, Brushes.Black, 155, 35)
                app = myReader(2).ToString() & " N° " & myReader(3).ToString() & " " & myReader(5).ToString()
                e.Graphics.DrawString(app, Font, Brushes.Black, 155, 55)
                ' The reader is closed in both branches because the connection can carry only one
                ' open reader, and every later query needs it.
                myReader.Close()
            Else
                app = myReader(1).ToString()
                e.Graphics.DrawString(app, FontStampaCliente, Brushes.Black, 50, 35)
                app = myReader(2).ToString() & " N° " & myReader(3).ToString() & " " & myReader(5).ToString()
                e.Graphics.DrawString(app, FontStampaCliente, Brushes.Black, 50, 55)
                myReader.Close()
            End If
        End If
        ' TextBox1.Text is compared to the number 0 by late-bound conversion, so a text of "0" (or
        ' anything equal to zero) falls through to the blank customer lines.
        If CheckBox1.Checked = True And TextBox1.Text <> 0 Then
            Dim IDCliente As Integer = TextBox1.Text
            ' The ID is converted to Integer before being joined into the query text, so only a
            ' numeric value reaches the SQL.
            selectStr = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
            Dim cmd As MySqlCommand = New MySqlCommand(selectStr, objConnection)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()
            myReader.Read()
            app = "Signor: " & myReader(2).ToString() & " " & myReader(3).ToString() & ""
            e.Graphics.DrawString(app, Font, Brushes.Black, 60, 100)
            ' Columns 8 and 9 make up the street and number, 7 the town and 31 the bracketed code;
            ' the town and code appear again on the Città line with the phone number from column
            ' 20.
            app = "Indirizzo: " & "Via " & myReader(8).ToString() & " N°" & myReader(9).ToString() & " - " & myReader(7).ToString() & " (" & myReader(31).ToString() & ")"
            e.Graphics.DrawString(app, Font, Brushes.Black, 60, 120)
            app = "Città:" & myReader(7).ToString() & " (" & myReader(31).ToString() & ")    TEL:" & myReader(20).ToString()
            e.Graphics.DrawString(app, Font, Brushes.Black, 60, 140)
            myReader.Close()
        Else
            ' In the blank variant only two lines are drawn; there is no Città/TEL line.
            app = "Signor:__________________________________________________"
            e.Graphics.DrawString(app, Font, Brushes.Black, 60, 100)
            app = "Indirizzo:_______________________________________________"
            e.Graphics.DrawString(app, Font, Brushes.Black, 60, 120)
        End If

        ' CheckBox2 fills the diagrams and grids from the visit whose ID is in TextBox2.
        If CheckBox2.Checked Then
            ' The two diagram pictures are taken from the zSchedaCliente form and scaled into
            ' 195x105 boxes; the blue axis lines drawn below use these boxes' geometry.
            e.Graphics.DrawImage(zSchedaCliente.PictureBox6.Image, 55, 170, 195, 105)
            e.Graphics.DrawImage(zSchedaCliente.PictureBox7.Image, 260, 170, 195, 105)
            Dim asse As Double
            Dim assed As Double
            Dim SferaDLi As String
            Dim CilindroDLi As String
            Dim AsseDLi As String
            Dim SferaDMi As String
            Dim CilindroDMi As String
            Dim AsseDMi As String
            Dim SferaDVi As String
            Dim CilindroDVi As String
            Dim AsseDVi As String
            Dim SferaSLi As String
            Dim CilindroSLi As String
            Dim AsseSLi As String
            Dim SferaSMi As String
            Dim CilindroSMi As String
            Dim AsseSMi As String
            Dim SferaSVi As String
            Dim CilindroSVi As String
            Dim AsseSVi As String
            Dim DsomDx As String
            Dim DIDMi As String
            Dim DMXdefv As String
            Dim Dsomsx As String
            Dim DISMi As String
            Dim DMXsx As String
            ' Counting first guards the Read() below; when no visit matches, every grid value is
            ' set to an empty string instead.
            selectCount2 = "Select count(*) FROM Visite WHERE ID=@ID"
            comando2 = New MySqlCommand(selectCount2, objConnection)
            comando2.Parameters.AddWithValue("@ID", TextBox2.Text)
            reader2 = comando2.ExecuteReader()
            reader2.Read()
            count2 = CInt(reader2.Item(0))
            reader2.Close()
            ' siAssentiA records which label was printed at (225,170): "T" for TABO, "I" for
            ' Inter.; it later decides whether the right-hand axis line is mirrored.
            Dim siAssentiA As String = ""
            ' xdo and ydo take the stored OSX/OSY values and stay 0 when no visit row exists.
            Dim xdo As Integer
            Dim ydo As Integer
            If count2 > 0 Then
                selectStr = "Select "
                selectStr = selectStr & "SferaDL,CilindroDL,AsseDL,"
                selectStr = selectStr & "SferaDM,CilindroDM,AsseDM,"
                selectStr = selectStr & "SferaDV,CilindroDV,AsseDV,"
                selectStr = selectStr & "SferaSL,CilindroSL,AsseSL,"
                selectStr = selectStr & "SferaSM,CilindroSM,AsseSM,"
                selectStr = selectStr & "SferaSV,CilindroSV,AsseSV,"
                selectStr = selectStr & "DIDL,DIDM,DIDV,DISL,DISM,DISV,OSX,OSY "
                selectStr = selectStr & "FROM Visite WHERE ID=@ID"
                Dim cmd As MySqlCommand = New MySqlCommand(selectStr, objConnection)
                cmd.Parameters.AddWithValue("@ID", TextBox2.Text)
                Dim myReader As MySqlDataReader = cmd.ExecuteReader()
                myReader.Read()
                ' The axis for the left diagram is the first non-zero of columns 2, 5 and 8
                ' (AsseDL, AsseDM, AsseDV), tested in that order; e.g. AsseDL 0 and AsseDM 90
                ' gives asse = 90.
                If myReader(2).ToString = 0 Then
                    If myReader(5).ToString = 0 Then
                        If myReader(8).ToString = 0 Then
                            asse = 0
                        Else
                            asse = myReader(8).ToString()
                        End If
                    Else
                        asse = myReader(5).ToString()
                    End If
                Else
                    asse = myReader(2).ToString()
                End If
                ' The axis for the right diagram is picked the same way from columns 11, 14 and 17
                ' (AsseSL, AsseSM, AsseSV).
                If myReader(11).ToString = 0 Then
                    If myReader(14).ToString = 0 Then
                        If myReader(17).ToString = 0 Then
                            assed = 0
                        Else
                            assed = myReader(17).ToString()
                        End If
                    Else
                        assed = myReader(14).ToString()
                    End If
                Else
                    assed = myReader(11).ToString()
                End If

                ' Columns 0–8 (the D fields) fill the left grid and columns 9–17 (the S fields)
                ' the right grid, three per row in L, M, V order.
                SferaDLi = myReader(0)
                CilindroDLi = myReader(1)
                AsseDLi = myReader(2)
                SferaDMi = myReader(3)
                CilindroDMi = myReader(4)
                AsseDMi = myReader(5)
                SferaDVi = myReader(6)
                CilindroDVi = myReader(7)
                AsseDVi = myReader(8)
                SferaSLi = myReader(9)
                CilindroSLi = myReader(10)
                AsseSLi = myReader(11)
                SferaSMi = myReader(12)
                CilindroSMi = myReader(13)
                AsseSMi = myReader(14)
                SferaSVi = myReader(15)
                CilindroSVi = myReader(16)
                AsseSVi = myReader(17)
                ' Columns 18 and 21 feed the "DI (L)" line, and columns 20 and 23 feed the "DI
                ' (V)" line.
                DsomDx = myReader(18)
                DIDMi = myReader(19)
                DMXdefv = myReader(20)
                Dsomsx = myReader(21)
                DISMi = myReader(22)
                DMXsx = myReader(23)
                ' Columns 24 and 25 (OSX, OSY) are stored diagram coordinates; the TABO/Inter.
                ' test below compares them with the computed point.
                xdo = myReader(24)
                ydo = myReader(25)
                myReader.Close()
            Else
                ' Empty strings keep the grid cells and DI lines blank, and both axes become 0.
                asse = 0
                assed = 0
                SferaDLi = ""
                CilindroDLi = ""
                AsseDLi = ""
                SferaDMi = ""
                CilindroDMi = ""
                AsseDMi = ""
                SferaDVi = ""
                CilindroDVi = ""
                AsseDVi = ""
                SferaSLi = ""
                CilindroSLi = ""
                AsseSLi = ""
                SferaSMi = ""
                CilindroSMi = ""
                AsseSMi = ""
                SferaSVi = ""
                CilindroSVi = ""
                AsseSVi = ""
                DsomDx = ""
                DIDMi = ""
                DMXdefv = ""
                Dsomsx = ""
                DISMi = ""
                DMXsx = ""
            End If
            ' The names are swapped: assecos holds the sine of the axis angle and assesen its
            ' cosine, and the formulas below use them accordingly.
            Dim assecos As Object = Math.Sin(Math.PI * asse / 180)
            Dim assesen As Object = Math.Cos(Math.PI * asse / 180)
            Dim assecos90 As Object = Math.Cos(Math.PI / 2)
            Dim x1 As Integer
            Dim y1 As Integer
            ' The end point is worked out on a unit diagram with centre (83,88), horizontal radius
            ' 80 and vertical radius 88, then scaled by 1.19 and 1.1 into the box at (55,170).
            ' Example asse = 90: cos ≈ 0 gives 83*1.19+55 = 153.77, stored as 154; sin = 1 gives
            ' 0*1.1+170 = 170; so the line runs straight up from (154,267) to (154,170).
            x1 = Int(83 + assesen * 80) * 1.19 + 55
            y1 = Int(88 - assecos * 88) * 1.1 + 170
            ' (154,267) is the diagram centre, so an axis of 0 collapses the line to a point.
            If asse = 0 Then
                x1 = 2 * 77
                y1 = 3 * 89
            End If
            ' The line always starts at (154,267), which is where the unit centre (83,88) lands
            ' after scaling (153.77, 266.8 rounded).
            e.Graphics.DrawLine(Pens.Blue, 154, 267, x1, y1)
            ' The same trigonometry is repeated for the right-diagram axis assed.
            Dim assecos1 As Object = Math.Sin(Math.PI * assed / 180)
            Dim assesen1 As Object = Math.Cos(Math.PI * assed / 180)
            Dim assecos901 As Object = Math.Cos(Math.PI / 2)
            Dim x2 As Integer
            Dim y2 As Integer

            ' x2/y2 are the unscaled unit-diagram point, compared directly with the stored
            ' OSX/OSY. A match prints TABO and anything else prints Inter. For assed = 0 the point
            ' is the centre (83,88).
            If assed = 0 Then
                x2 = 83
                y2 = 88
                If x2 = xdo And y2 = ydo Then
                    e.Graphics.DrawString(" TABO ", FontStampaCliente, Brushes.Black, 225, 170)
                    siAssentiA = "T"
                Else
                    e.Graphics.DrawString("Inter.", FontStampaCliente, Brushes.Black, 225, 170)
                    siAssentiA = "I"
                End If
            Else
                ' Example assed = 90: x2 = 83 + 0*80 = 83 and y2 = 88 - 1*88 = 0, so TABO is
                ' printed only if OSX = 83 and OSY = 0.
                x2 = 83 + assesen1 * 80
                y2 = 88 - assecos1 * 88
                If x2 = xdo And y2 = ydo Then
                    e.Graphics.DrawString(" TABO ", FontStampaCliente, Brushes.Black, 225, 170)
                    siAssentiA = "T"
                Else
                    e.Graphics.DrawString("Inter.", FontStampaCliente, Brushes.Black, 225, 170)
                    siAssentiA = "I"
                End If
            End If
            Dim x2do As Integer
            Dim y2do As Integer
            ' First guess at the scaled end point in the right box at (260,170); both branches
            ' below either keep this formula or replace it.
            x2do = Int(83 + assesen1 * 80) * 1.19 + 260
            y2do = Int(88 - assecos1 * 88) * 1.1 + 170
            ' For Inter. the line is mirrored left-right: the angle becomes 180 - assed and the
            ' cosine is negated, while the sine is unchanged since sin(180-a) = sin(a). Example
            ' assed = 30: unmirrored x = Int(152.28)*1.19+260 ≈ 441, mirrored x =
            ' Int(13.72)*1.19+260 ≈ 275, with y ≈ 218 in both.
            If siAssentiA = "I" Then
                assed = 180 - assed

                assesen1 = assesen1 * -1
                ' An original axis of 0 becomes 180 after mirroring, so it is collapsed to the
                ' right centre (359,267), matching the TABO branch's handling of 0.
                If assed = 180 Then
                    x2do = 359
                    y2do = 267
                Else
                    x2do = Int(83 + assesen1 * 80) * 1.19 + 260
                    y2do = Int(88 - assecos1 * 88) * 1.1 + 170
                End If
            Else
                If assed = 0 Then
                    x2do = 359
                    y2do = 267
                Else
                    x2do = Int(83 + assesen1 * 80) * 1.19 + 260
                    y2do = Int(88 - assecos1 * 88) * 1.1 + 170
                End If
            End If
            ' The right-hand axis line starts at (359,267), the scaled unit centre of the right
            ' box (260 + 83*1.19 ≈ 359).
            e.Graphics.DrawLine(Pens.Blue, 359, 267, x2do, y2do)
            ' Values are roughly right-aligned by moving the start left 10 units per character
            ' from a fixed edge (120, 180, 230 on the left grid); e.g. "-1,25" is 5 characters, so
            ' it starts at x 70 inside the 50–113 SPH cell.
            e.Graphics.DrawString(SferaDLi, Font, Brushes.Black, 120 - SferaDLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(CilindroDLi, Font, Brushes.Black, 180 - CilindroDLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(AsseDLi, Font, Brushes.Black, 230 - AsseDLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(SferaDMi, Font, Brushes.Black, 120 - SferaDMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(CilindroDMi, Font, Brushes.Black, 180 - CilindroDMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(AsseDMi, Font, Brushes.Black, 230 - AsseDMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(SferaDVi, Font, Brushes.Black, 120 - SferaDVi.ToString.Length * 10, 395)
            e.Graphics.DrawString(CilindroDVi, Font, Brushes.Black, 180 - CilindroDVi.ToString.Length * 10, 395)
            e.Graphics.DrawString(AsseDVi, Font, Brushes.Black, 230 - AsseDVi.ToString.Length * 10, 395)
            ' The right grid uses the edges 330, 390 and 440 with the same 10-units-per-character
            ' shift.
            e.Graphics.DrawString(SferaSLi, Font, Brushes.Black, 330 - SferaSLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(CilindroSLi, Font, Brushes.Black, 390 - CilindroSLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(AsseSLi, Font, Brushes.Black, 440 - AsseSLi.ToString.Length * 10, 345)
            e.Graphics.DrawString(SferaSMi, Font, Brushes.Black, 330 - SferaSMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(CilindroSMi, Font, Brushes.Black, 390 - CilindroSMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(AsseSMi, Font, Brushes.Black, 440 - AsseSMi.ToString.Length * 10, 370)
            e.Graphics.DrawString(SferaSVi, Font, Brushes.Black, 330 - SferaSVi.ToString.Length * 10, 395)
            e.Graphics.DrawString(CilindroSVi, Font, Brushes.Black, 390 - CilindroSVi.ToString.Length * 10, 395)
            e.Graphics.DrawString(AsseSVi, Font, Brushes.Black, 440 - AsseSVi.ToString.Length * 10, 395)
            ' Four mutually exclusive cases print the "DI (L)" line, with "____" standing in for
            ' whichever of the two values is empty.
            If DsomDx <> "" And Dsomsx <> "" Then
                e.Graphics.DrawString("DI (L) DX:" & DsomDx & " ; SX:" & Dsomsx, FontStampaCliente, Brushes.Black, 50, 280)
            End If
            If DsomDx = "" And Dsomsx <> "" Then
                e.Graphics.DrawString("DI (L) DX:" & "____ ; SX:" & Dsomsx, FontStampaCliente, Brushes.Black, 50, 280)
            End If
            If DsomDx <> "" And Dsomsx = "" Then
                e.Graphics.DrawString("DI (L) DX:" & DsomDx & " ; SX:" & "____", FontStampaCliente, Brushes.Black, 50, 280)
            End If
            If DsomDx = "" And Dsomsx = "" Then
                e.Graphics.DrawString("DI (L) DX:" & "____ ; SX:" & "____", FontStampaCliente, Brushes.Black, 50, 280)
            End If
            ' The "DI (V)" line follows the same four-case pattern on the right half of the page
            ' at x 260.
            If DMXdefv <> "" And DMXsx <> "" Then
                e.Graphics.DrawString("DI (V) DX:" & DMXdefv & " ; SX:" & DMXsx, FontStampaCliente, Brushes.Black, 260, 280)
            End If
            If DMXdefv = "" And DMXsx <> "" Then
                e.Graphics.DrawString("DI (V) DX:" & "____ ; SX:" & DMXsx, FontStampaCliente, Brushes.Black, 260, 280)
            End If
            If DMXdefv <> "" And DMXsx = "" Then
                e.Graphics.DrawString("DI (V) DX:" & DMXdefv & " ; SX:" & "____", FontStampaCliente, Brushes.Black, 260, 280)
            End If
            If DMXdefv = "" And DMXsx = "" Then
                e.Graphics.DrawString("DI (V) DX:" & "____ ; SX:" & "____", FontStampaCliente, Brushes.Black, 260, 280)
            End If

        Else
            ' With CheckBox2 off, the diagrams are still drawn but without axis lines, and the
            ' TABO choice is left as a combined "Inter./TABO" label.
            e.Graphics.DrawImage(zSchedaCliente.PictureBox6.Image, 55, 170, 195, 105)
            e.Graphics.DrawImage(zSchedaCliente.PictureBox7.Image, 260, 170, 195, 105)

            e.Graphics.DrawString("DI (L) DX:" & "____ ; SX:" & "____", FontStampaCliente, Brushes.Black, 50, 280)
            e.Graphics.DrawString("DI (V) DX:" & "____ ; SX:" & "____", FontStampaCliente, Brushes.Black, 260, 280)
            e.Graphics.DrawString("Inter./TABO", FontStampaCliente, Brushes.Black, 210, 170)
        End If


        ' The laboratory section uses fixed rows: right lens at y 455, left lens at 480, shared
        ' treatment at 505, notes at 530/555 and frame at 580.
        e.Graphics.DrawString("Istruzioni per il laboratorio", FontStampaCliente, Brushes.Black, 160, 430)
        Dim countlente As Integer
        Dim countlenteSX As Integer
        Dim countmontatura As Integer
        Dim selectStr1 As [String]
        Dim selectCount1 As [String]
        Dim comando1 As MySqlCommand

        Dim selectStr11 As [String]
        Dim selectCount11 As [String]
        Dim comando11 As MySqlCommand

        ' locount becomes 1 once the right lens supplies a non-empty treatment, so the left lens
        ' does not print its own treatment on the shared line at y 505.
        Dim locount As Integer = 0
        If CheckBox4.Checked = True Then
            ' CheckBox4 looks up the right lens by the Lente value in TextBox4; the count guards
            ' the Read() on the detail query.
            selectCount1 = "SELECT count(*) FROM DettaglioLenteDX WHERE Lente=@Lente"
            comando1 = New MySqlCommand(selectCount1, objConnection)
            comando1.Parameters.AddWithValue("@Lente", TextBox4.Text)
            Dim reader1 As MySqlDataReader = comando1.ExecuteReader()
            reader1.Read()
            countlente = CInt(reader1.Item(0))
            reader1.Close()
            If countlente > 0 Then

                selectStr1 = "SELECT * FROM DettaglioLenteDX WHERE Lente=@Lente"
                Dim cmd1 As MySqlCommand = New MySqlCommand(selectStr1, objConnection)
                cmd1.Parameters.AddWithValue("@Lente", TextBox4.Text)
                Dim myReader1 As MySqlDataReader = cmd1.ExecuteReader()
                myReader1.Read()
                ' Column 2 is printed as the lens type and column 5 as the treatment.
                e.Graphics.DrawString("Lente DX Tipo:" & myReader1(2).ToString(), Font, Brushes.Black, 50, 455)
                e.Graphics.DrawString("Trattamento Tipo:" & myReader1(5).ToString(), Font, Brushes.Black, 50, 505)
                If myReader1(5).ToString() <> "" Then
                    locount = 1
                End If
                ' When the quote section is on, the right lens type is printed again at (50,615),
                ' level with the quote lines.
                If CheckBox3.Checked = True Then
                    e.Graphics.DrawString("Lente DX Tipo:" & myReader1(2).ToString(), Font, Brushes.Black, 50, 615)
                End If

                myReader1.Close()

            Else

                ' Both the unmatched and the unchecked cases draw the same three blank lines,
                ' including the notes line at y 530 that the filled variant omits.
                e.Graphics.DrawString("Lente DX Tipo:____________________________________________", Font, Brushes.Black, 50, 455)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", Font, Brushes.Black, 50, 505)
                e.Graphics.DrawString("Lente DX Note:___________________________________________", Font, Brushes.Black, 50, 530)
            End If
        Else
            e.Graphics.DrawString("Lente DX Tipo:____________________________________________", Font, Brushes.Black, 50, 455)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", Font, Brushes.Black, 50, 505)
            e.Graphics.DrawString("Lente DX Note:___________________________________________", Font, Brushes.Black, 50, 530)
        End If
        ' CheckBox5 does the same for the left lens by TextBox5, drawing its type at y 480.
        If CheckBox5.Checked = True Then

            selectCount11 = "SELECT count(*) FROM DettaglioLenteSX WHERE Lente=@Lente"
            comando11 = New MySqlCommand(selectCount11, objConnection)
            comando11.Parameters.AddWithValue("@Lente", TextBox5.Text)
            Dim reader11 As MySqlDataReader = comando11.ExecuteReader()
            reader11.Read()
            countlenteSX = CInt(reader11.Item(0))
            reader11.Close()

            If countlenteSX > 0 Then

                selectStr11 = "SELECT * FROM DettaglioLenteSX WHERE Lente=@Lente"
                Dim cmd11 As MySqlCommand = New MySqlCommand(selectStr11, objConnection)
                cmd11.Parameters.AddWithValue("@Lente", TextBox5.Text)
                Dim myReader11 As MySqlDataReader = cmd11.ExecuteReader()
                myReader11.Read()
                e.Graphics.DrawString("Lente SX Tipo:" & myReader11(2).ToString(), Font, Brushes.Black, 50, 480)
                ' The treatment is taken from the left lens only when the right lens gave none
                ' (locount = 0).
                If locount = 0 Then
                    e.Graphics.DrawString("Trattamento Tipo:" & myReader11(5).ToString(), Font, Brushes.Black, 50, 505)
                End If

                myReader11.Close()

            Else
                ' The blank variant draws its treatment line at y 505 regardless of locount, plus
                ' the left-lens notes line at y 555.
                e.Graphics.DrawString("Lente SX Tipo:____________________________________________", Font, Brushes.Black, 50, 480)
                e.Graphics.DrawString("Trattamento Tipo:__________________________________________", Font, Brushes.Black, 50, 505)
                e.Graphics.DrawString("Lente SX Note:___________________________________________", Font, Brushes.Black, 50, 555)
            End If
        Else
            e.Graphics.DrawString("Lente SX Tipo:____________________________________________", Font, Brushes.Black, 50, 480)
            e.Graphics.DrawString("Trattamento Tipo:__________________________________________", Font, Brushes.Black, 50, 505)
            e.Graphics.DrawString("Lente SX Note:___________________________________________", Font, Brushes.Black, 50, 555)
        End If
        ' CheckBox6 looks up the frame by the ID in TextBox12; if the checkbox is on but no row
        ' matches, nothing is drawn at y 580.
        If CheckBox6.Checked = True Then

            Dim selectStr111 As [String]
            Dim selectCount111 As [String]
            Dim comando111 As MySqlCommand
            selectCount111 = "SELECT count(*) FROM montature WHERE ID=@ID"
            comando111 = New MySqlCommand(selectCount111, objConnection)
            comando111.Parameters.AddWithValue("@ID", TextBox12.Text)
            Dim reader111 As MySqlDataReader = comando111.ExecuteReader()
            reader111.Read()
            countmontatura = CInt(reader111.Item(0))
            reader111.Close()
            If countmontatura > 0 Then

                selectStr111 = "SELECT Modello,Linea FROM montature WHERE ID=@ID"
                Dim cmd111 As MySqlCommand = New MySqlCommand(selectStr111, objConnection)
                cmd111.Parameters.AddWithValue("@ID", TextBox12.Text)
                Dim myReader111 As MySqlDataReader = cmd111.ExecuteReader()
                myReader111.Read()
                ' Four mutually exclusive cases cover Modello and Linea being empty or not, with
                ' underscores filling whichever part is empty.
                If myReader111(0) <> "" And myReader111(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & myReader111(0) & " - " & myReader111(1), Font, Brushes.Black, 50, 580)
                End If

                If myReader111(0) = "" And myReader111(1) <> "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & "______________________ - " & myReader111(1), Font, Brushes.Black, 50, 580)
                End If
                If myReader111(0) <> "" And myReader111(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo: " & myReader111(0) & " - " & "______________________", Font, Brushes.Black, 50, 580)
                End If
                If myReader111(0) = "" And myReader111(1) = "" Then
                    e.Graphics.DrawString("Montatura Tipo:___________________________________________", Font, Brushes.Black, 50, 580)
                End If

                myReader111.Close()
            End If
        Else
            e.Graphics.DrawString("Montatura Tipo:___________________________________________", Font, Brushes.Black, 50, 580)
        End If

        ' The quote block lists five amounts, their total, the down payment and the balance, each
        ' at x 200 and 15 units apart from y 635 to 740.
        e.Graphics.DrawString("Preventivo", FontStampaCliente, Brushes.Black, 220, 610)
        ' Quote amounts come from TextBox6–TextBox10 (items) and TextBox11 (down payment), all
        ' assumed to use a comma as decimal separator.
        If CheckBox3.Checked = True Then
            Dim app1 As String
            app1 = ""

            app1 = ""
            ' Padding to two decimals: with exactly one comma, one digit after it gets "0" and
            ' none gets "00", while two or more get nothing. Text with no comma gets ",00". For
            ' example "12,5" prints "12,50", "12," prints "12,00", "12" prints "12,00", and an
            ' empty box prints ",00".
            If (UBound(Split(TextBox6.Text, ","))) = 1 Then
                If TextBox6.Text.LastIndexOf(",") = (TextBox6.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox6.Text.LastIndexOf(",") = (TextBox6.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Montatura.........€ " & TextBox6.Text & app1, Font, Brushes.Black, 200, 635)
            app1 = ""

            If (UBound(Split(TextBox7.Text, ","))) = 1 Then
                If TextBox7.Text.LastIndexOf(",") = (TextBox7.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox7.Text.LastIndexOf(",") = (TextBox7.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Lente DX..........€ " & TextBox7.Text & app1, Font, Brushes.Black, 200, 650)
            app1 = ""

            If (UBound(Split(TextBox8.Text, ","))) = 1 Then
                If TextBox8.Text.LastIndexOf(",") = (TextBox8.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox8.Text.LastIndexOf(",") = (TextBox8.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Lente SX..........€ " & TextBox8.Text & app1, Font, Brushes.Black, 200, 665)
            app1 = ""


            If (UBound(Split(TextBox9.Text, ","))) = 1 Then
                If TextBox9.Text.LastIndexOf(",") = (TextBox9.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox9.Text.LastIndexOf(",") = (TextBox9.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Trattamento......€ " & TextBox9.Text & app1, Font, Brushes.Black, 200, 680)
            app1 = ""


            If (UBound(Split(TextBox10.Text, ","))) = 1 Then
                If TextBox10.Text.LastIndexOf(",") = (TextBox10.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox10.Text.LastIndexOf(",") = (TextBox10.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Lavorazione.....€ " & TextBox10.Text & app1, Font, Brushes.Black, 200, 695)
            app1 = ""
            Dim totaleLab As Double
            ' Empty boxes count as 0; the others are turned into numbers by multiplying the text
            ' by 1, which uses the current culture's number parsing.
            totaleLab = If(TextBox6.Text = "", 0, TextBox6.Text * 1) + If(TextBox7.Text = "", 0, TextBox7.Text * 1) + If(TextBox8.Text = "", 0, TextBox8.Text * 1) + If(TextBox9.Text = "", 0, TextBox9.Text * 1) + If(TextBox10.Text = "", 0, TextBox10.Text * 1)
            ' The total's text comes from Double.ToString in the current culture, so the comma
            ' test only finds a decimal part where that culture uses a comma.
            If (UBound(Split((totaleLab * 1), ","))) = 1 Then
                ' One digit after the comma gets "0"; e.g. a total of 120.5 shows as "120,50".
                If (totaleLab * 1).ToString.LastIndexOf(",") = ((totaleLab * 1).ToString.Length - 2) Then
                    app1 = "0"
                Else
                    ' The substring runs up to one character past the comma, so the comma is never
                    ' its last character; in practice two or more decimals get no padding, and
                    ' e.g. 120.456 prints unrounded as "120,456".
                    If ((totaleLab * 1).ToString.Substring(0, (totaleLab * 1).ToString.IndexOf(",") + 2).LastIndexOf(",")) = ((totaleLab * 1).ToString.Substring(0, (totaleLab * 1).ToString.IndexOf(",") + 2).Length - 1) Then
                        app1 = "00"
                    Else
                        app1 = ""
                    End If
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Totale...............€ " & totaleLab.ToString & app1, Font, Brushes.Black, 200, 710)
            app1 = ""

            If (UBound(Split(TextBox11.Text, ","))) = 1 Then
                If TextBox11.Text.LastIndexOf(",") = (TextBox11.Text.Length - 2) Then
                    app1 = "0"
                End If
                If TextBox11.Text.LastIndexOf(",") = (TextBox11.Text.Length - 1) Then
                    app1 = "00"
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Acconto...........€ " & TextBox11.Text & app1, Font, Brushes.Black, 200, 725)
            app1 = ""

            ' The balance is the total minus TextBox11 and is padded with the same rules as the
            ' total.
            If (UBound(Split((totaleLab - (TextBox11.Text * 1)), ","))) = 1 Then
                If (totaleLab - (TextBox11.Text * 1)).ToString.LastIndexOf(",") = ((totaleLab - (TextBox11.Text * 1)).ToString.Length - 2) Then
                    app1 = "0"
                Else
                    If ((totaleLab - (TextBox11.Text * 1)).ToString.Substring(0, (totaleLab - (TextBox11.Text * 1)).ToString.IndexOf(",") + 2).LastIndexOf(",")) = ((totaleLab - (TextBox11.Text * 1)).ToString.Substring(0, (totaleLab - (TextBox11.Text * 1)).ToString.IndexOf(",") + 2).Length - 1) Then
                        app1 = "00"
                    Else
                        app1 = ""
                    End If
                End If
            Else
                app1 = ",00"
            End If
            e.Graphics.DrawString("Saldo................€ " & (totaleLab - (TextBox11.Text * 1)) & app1, Font, Brushes.Black, 200, 740)
        Else
            ' With the quote section off, every amount is printed as a blank "_______,___" field.
            e.Graphics.DrawString("Montatura.........€_______,___ ", Font, Brushes.Black, 200, 635)
            e.Graphics.DrawString("Lente DX..........€_______,___ ", Font, Brushes.Black, 200, 650)
            e.Graphics.DrawString("Lente SX..........€_______,___ ", Font, Brushes.Black, 200, 665)
            e.Graphics.DrawString("Trattamento......€_______,___ ", Font, Brushes.Black, 200, 680)
            e.Graphics.DrawString("Lavorazione.....€_______,___ ", Font, Brushes.Black, 200, 695)
            e.Graphics.DrawString("Totale...............€_______,___ ", Font, Brushes.Black, 200, 710)
            e.Graphics.DrawString("Acconto...........€_______,___ ", Font, Brushes.Black, 200, 725)
            e.Graphics.DrawString("Saldo................€_______,___ ", Font, Brushes.Black, 200, 740)
        End If

        ' Indexed by DayOfWeek, which counts from Sunday = 0, so giorni(0) must stay Sunday's
        ' name.
        ReDim giorni(6)
        giorni(0) = "Domenica"
        giorni(1) = "Lunedi"
        giorni(2) = "Martedi"
        giorni(3) = "Mercoledi"
        giorni(4) = "Giovedi"
        giorni(5) = "Venerdi"
        giorni(6) = "Sabato"
        ' RadioButton3 leaves the envelope number blank; RadioButton1 takes it from TextBox3, and
        ' any other choice takes it from TextBox13.
        If RadioButton3.Checked Then
            ' The first ten characters of the culture's general date-time text are taken as the
            ' date part, which holds for a two-digit day/month, four-digit year format.
            e.Graphics.DrawString("Data : " & giorni(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° ______", FontStampaCliente, Brushes.Black, 50, 770)
        Else
            If RadioButton1.Checked Then
                e.Graphics.DrawString("Data : " & giorni(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox3.Text, FontStampaCliente, Brushes.Black, 50, 770)
            Else
                e.Graphics.DrawString("Data : " & giorni(Date.Today.DayOfWeek) & ", " & Date.Now.Date.ToString.Substring(0, 10) & " - Busta N° " & TextBox13.Text, FontStampaCliente, Brushes.Black, 50, 770)
            End If
        End If
        ' The five fonts are released here because they are recreated on each page event; the
        ' image brushes and pens used are shared system objects and are not disposed.
        Font.Dispose()
        FontStampaCliente.Dispose()
        Font2.Dispose()
        FontImporto.Dispose()
        FontTitolo.Dispose()
    End Sub
End Class
