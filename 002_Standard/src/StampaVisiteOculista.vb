' Builds and previews a printed report of an eye examination, with up to four pages chosen by
' CheckBox1 to CheckBox4. stampa counts the ticked boxes, stores the page titles in NomePagina in
' a fixed order and opens a print preview of PrintDocument1. Each PrintPage event then draws the
' page named at index NumPagParziale and moves that index on until the last page. Page content
' comes from the DatiFatture and Anagrafica tables, read through one shared OLE DB connection, and
' from controls of SchedaPaziente, SchedaCliente and ArcImg. TextAreaPrint wraps long text into an
' area, and StpOK turns zero readings into dashes.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Public Class StampaVisiteOculista
    ''' <summary>
    ''' Zero-based index into NomePagina of the page the next PrintPage event draws. It moves up by
    ''' one after each page and goes back to 0 after the last page.
    ''' </summary>
    Dim NumPagParziale As Integer = 0
    ''' <summary>
    ''' Number of ticked page boxes. The page whose index is NumPagine - 1 is the last page of the
    ''' document.
    ''' </summary>
    Dim NumPagine As Integer = 0
    ''' <summary>
    ''' Four page-name slots, indexes 0 to 3. stampa fills the first NumPagine of them and leaves
    ''' the rest as empty strings.
    ''' </summary>
    Dim NomePagina(3) As String
    ''' <summary>
    ''' Created when the instance is built, using the database path that Principale.TextBox5 holds
    ''' at that moment, so a later change to that box does not affect this instance. Every query in
    ''' this class goes through it. PrintPage opens it when needed and closes it after the last
    ''' page.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private Sub StampavisiteOculista_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Clicking Button1 starts the print preview.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        stampa()
    End Sub
    ''' <summary>
    ''' Prepares a print run and shows the preview. It counts the ticked page boxes and assigns page
    ''' names to NomePagina slots in the fixed order Refrazione, Esame Obiettivo, Prescrizione,
    ''' Visita Ortottica. It then resets the page index and opens a new preview of PrintDocument1.
    ''' All drawing happens later, in PrintDocument1_PrintPage.
    ''' </summary>
    Private Sub stampa()
        ' x, y, z and t record which of the four page names has already been placed, so each name
        ' goes into at most one slot.
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim z As Integer = 0
        Dim t As Integer = 0
        NumPagine = 0
        If CheckBox1.Checked = True Then
            NumPagine = NumPagine + 1
        End If

        If CheckBox2.Checked = True Then
            NumPagine = NumPagine + 1
        End If
        If CheckBox3.Checked = True Then
            NumPagine = NumPagine + 1
        End If
        If CheckBox4.Checked = True Then
            NumPagine = NumPagine + 1
        End If
        ' With no box ticked, no preview is opened.
        If NumPagine = 0 Then
            Exit Sub
        End If
        ' Clearing all four slots first stops names from an earlier run from staying in slots this
        ' run leaves unused.
        For I = 0 To 3
            NomePagina(I) = ""
        Next
        ' Each pass puts the first ticked name that is not yet placed into slot I. Example: with
        ' only CheckBox2 and CheckBox4 ticked, slot 0 gets Esame Obiettivo, slot 1 gets Visita
        ' Ortottica, and slots 2 and 3 stay empty. NumPagine is then 2, so PrintPage draws slots 0
        ' and 1.
        For I = 0 To NomePagina.Length - 1
            If CheckBox1.Checked = True And x = 0 Then
                NomePagina(I) = "Refrazione"
                x = 1
            ElseIf CheckBox2.Checked = True And y = 0 Then
                NomePagina(I) = "Esame Obiettivo"
                y = 1
            ElseIf CheckBox3.Checked = True And z = 0 Then
                NomePagina(I) = "Prescrizione"
                z = 1
            ElseIf CheckBox4.Checked = True And t = 0 Then
                NomePagina(I) = "Visita Ortottica"
                t = 1
            End If
        Next
        ' The page index must be back at 0 before the preview starts raising PrintPage events,
        ' otherwise the document would begin at a later page.
        NumPagParziale = 0
        ' A new preview dialog is made for every run, and the previous one is disposed first.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty TextBox8 on Principale leaves the document's current printer unchanged.
        ' Otherwise that text is used as the printer name.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        ' The preview is modal. While it builds its pages, PrintDocument1 raises PrintPage once
        ' per page.
        PrintPreviewDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Draws one page per call. The page's name in NomePagina selects one of four layouts. Each
    ''' layout reads the DatiFatture table for the practice header and the Anagrafica row whose ID
    ''' is in SchedaPaziente.TextBoxIDCliente, then draws SchedaPaziente values at fixed
    ''' coordinates. The end of the method decides whether another page follows.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' With On Error Resume Next, any statement that throws is skipped and the next one runs. A
        ' missing row, a non-numeric text box or a missing image therefore does not stop the page,
        ' and the paging logic at the end still runs.
        On Error Resume Next
        ' Regular and bold 10-point Arial fonts are created for each page and disposed at the end
        ' of the method. TextAreaPrint makes its own font from the name and size passed to it.
        Dim font1 As New Font("Arial", 10)
        Dim fontB As New Font("Arial", 10, FontStyle.Bold)


        ' The connection is opened on the first page of a run and stays open until the last page
        ' closes it, so later pages find it already open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As String
        ' After stampa, slots 0 to NumPagine - 1 always hold a name, so each page of a run matches
        ' exactly one Case below.
        Dim pagina As String = NomePagina(NumPagParziale)
        Select Case pagina
            Case "Refrazione"
                Dim x1 As Double
                Dim x2, x3, y2, y3 As Integer
                Dim Sin, Cos As Object
                Dim PI As Object
                Dim xEndX, xEndY As Integer
                x2 = 0
                x3 = 0
                y2 = 0
                y3 = 0
                ' Right-eye grid columns: sphere, cylinder and axis at x 180, 280 and 380.
                Dim x4x, x5x, x6x As Integer
                x4x = 180
                x5x = 280
                x6x = 380
                ' Right-eye grid rows at y 665, 730 and 795, one each for the L, M and V values
                ' read below.
                Dim x4y, x5y, x6y As Integer
                x4y = 665
                x5y = 730
                x6y = 795
                ' Left-eye grid columns at x 475, 570 and 670, stored in the y4y to y6y variables.
                Dim y4y, y5y, y6y As Integer
                y4y = 475
                y5y = 570
                y6y = 670
                ' Left-eye grid rows, with the same y values as the right-eye rows.
                Dim z4y, z5y, z6y As Integer
                z4y = 665
                z5y = 730
                z6y = 795
                ' Start point (260, 548) of the right-eye axis line.
                Dim y4x As Integer
                y4x = 260
                Dim y5x As Integer
                y5x = 548
                ' Start point (530, 548) of the left-eye axis line.
                Dim x5x1, x5xx2 As Integer
                x5x1 = 530
                x5xx2 = 548
                ' The refraction page first draws a full-page 800 x 1200 image from ArcImg, so
                ' everything drawn afterwards appears on top of it.
                e.Graphics.DrawImage(ArcImg.PictureBox26.Image, 0, 0, 800, 1200)
                Dim CA As Integer
                ' Counting the rows first means the header is skipped on an empty table instead of
                ' reading columns from no row. With zero rows, the logo and header lines are left
                ' out and the page goes on with the patient data. Only the first row of the later
                ' SELECT is used.
                sql = "Select count(*) FROM DatiFatture"
                Dim cmd777 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr777 As OleDbDataReader = cmd777.ExecuteReader
                dr777.Read()
                CA = dr777(0)
                dr777.Close()
                Dim Riga As String
                If CA > 0 Then
                    sql = "Select * FROM DatiFatture"
                    Dim cmdC As New OleDb.OleDbCommand(sql, objConnection)
                    Dim drC As OleDbDataReader = cmdC.ExecuteReader
                    drC.Read()
                    Dim logo As String
                    ' Column 10 holds the logo's file path. The logo is drawn into a 200 x 100 box
                    ' at (300, 50) and disposed right after drawing, because Image.FromFile keeps
                    ' the file locked while the object exists.
                    logo = drC(10)
                    If File.Exists(logo) Then
                        Dim imgLogo As Image = Image.FromFile(logo)
                        e.Graphics.DrawImage(imgLogo, 300, 50, 200, 100)
                        imgLogo.Dispose()
                    End If
                    If drC(1).ToString <> "" Then
                        Riga = drC(1).ToString
                        ' Each header line is centered by estimate, counting every character as 8
                        ' units wide. A 30-character line starts at 400 - 240 / 2 = 280.
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 160)
                    End If
                    If drC(2).ToString <> "" Then
                        If drC(3).ToString <> "" Then
                            Riga = drC(2).ToString & "   N° " & drC(3).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        Else
                            Riga = drC(2).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        End If
                    End If
                    ' The postcode in column 4 appears only with the "CAP" prefix and only when
                    ' column 5 is present. If column 4 is set but column 5 is empty, no address
                    ' line is drawn. Without column 4, the line is column 5, plus column 6 when
                    ' present.
                    If drC(4).ToString <> "" Then
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    Else
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    End If

                    ' Columns 7 and 8 are printed with the labels Piva and CF. They are joined by
                    ' " - " when both are present, and each is printed alone otherwise.
                    If drC(7).ToString <> "" Then
                        If drC(8).ToString <> "" Then
                            Riga = "Piva " & drC(7).ToString & " - CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        Else
                            Riga = "Piva " & drC(7).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    Else
                        If drC(8).ToString <> "" Then
                            Riga = "CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    End If
                    ' Column 9 is printed on a line of its own at y 240.
                    If drC(9).ToString <> "" Then
                        Riga = drC(9).ToString
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 240)
                    End If
                    drC.Close()
                End If

                ' The patient is looked up by the number typed in SchedaPaziente.TextBoxIDCliente,
                ' placed directly into the SQL text. If that text does not convert, the
                ' declaration's assignment is skipped and IDCliente stays 0.
                Dim IDCliente As Integer = Int(SchedaPaziente.TextBoxIDCliente.Text)
                sql = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
                Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()
                dr3.Read()
                Dim sesso As String
                sesso = dr3.Item(6).ToString
                ' Any of the four listed values in column 6 selects the feminine salutation. Any
                ' other value, including an empty one, gives "Sig.". Columns 2 and 3 follow,
                ' separated by a space.
                If sesso = "F" Or sesso = "D" Or sesso = "Donna" Or sesso = "Femmina" Then
                    Riga = "Sigora " & dr3(2).ToString & " " & dr3(3).ToString
                Else
                    Riga = "Sig. " & dr3(2).ToString & " " & dr3(3).ToString
                End If
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 100, 400)
                ' The date comes from the refraction date picker. Substring(0, 10) keeps the first
                ' ten characters of the culture's date-time text, which for a dd/MM/yyyy format is
                ' the date alone.
                Riga = "DATA " & SchedaPaziente.DateTimePickerDataRefrazione.Value.Date.ToString.Substring(0, 10)
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 650, 400)

                ' Two SchedaCliente images are drawn as 260 x 140 boxes. The axis lines start at x
                ' 260 and 530, which are the horizontal centers of these boxes (130 + 130 and 400
                ' + 130). Their start y of 548 is near the lower edge of the boxes (420 + 140 =
                ' 560).
                e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 130, 420, 260, 140)
                e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 400, 420, 260, 140)
                ' The right-eye axis comes from the far (L) field; if that converts to 0, the M
                ' field is tried, then the V field. The dot is replaced by a comma so that a value
                ' typed with a dot converts under a culture whose decimal separator is the comma.
                x1 = SchedaPaziente.TextBoxLPR_Asse_L_OD.Text.Replace(".", ",")
                If x1 = 0 Then x1 = SchedaPaziente.TextBoxLPR_Asse_M_OD.Text.Replace(".", ",")
                If x1 = 0 Then x1 = SchedaPaziente.TextBoxLPR_Asse_V_OD.Text.Replace(".", ",")
                ' The axis in degrees is converted to radians. Sin and Cos are late-bound Objects
                ' that hold Doubles.
                Sin = Math.Sin((Math.PI * x1) / 180)
                Cos = Math.Cos((Math.PI * x1) / 180)
                PI = Math.Cos(Math.PI / 2)
                ' An axis of 0 gives the point (83, 88), which maps to 83 * 1.57 + 130 = 260 and
                ' 88 * 1.46 + 420 = 548. That is the same point as the line start, so the line has
                ' no length.
                If x1 = 0 Then
                    x2 = 83
                    y2 = 88
                Else
                    ' Otherwise the end point lies on an ellipse around (83, 88) with radii 80 and
                    ' 88. Because y grows downward, the angle turns counter-clockwise from the
                    ' right. Results are rounded to Integer on assignment. For 45 degrees, 83 +
                    ' 56.57 gives 140 and 88 - 62.23 gives 26.
                    x2 = 83 + (Cos * 80)
                    y2 = 88 - (Sin * 88)
                End If
                ' Box units are scaled by 1.57 and 1.46 and shifted onto the image at (130, 420).
                ' Continuing the 45-degree case: 140 * 1.57 + 130 = 349.8, stored as 350, and 26 *
                ' 1.46 + 420 = 457.96, stored as 458. The line runs from (260, 548) up and to the
                ' right to (350, 458). At 90 degrees the end is (260, 420), straight up.
                xEndX = Int(x2) * 1.57 + 130
                xEndY = Int(y2) * 1.46 + 420
                If xEndX = 0 Then
                    xEndX = y4x
                    xEndY = y5x
                End If
                e.Graphics.DrawLine(Pens.Blue, y4x, y5x, xEndX, xEndY)

                ' Left-eye axis with the same fallback order. x1 is cleared first, so a failed
                ' conversion here leaves it at 0.
                x1 = 0
                x1 = SchedaPaziente.TextBoxLPR_Asse_L_OS.Text.Replace(".", ",")
                If x1 = 0 Then x1 = SchedaPaziente.TextBoxLPR_Asse_M_OS.Text.Replace(".", ",")
                If x1 = 0 Then x1 = SchedaPaziente.TextBoxLPR_Asse_V_OS.Text.Replace(".", ",")
                Sin = Math.Sin((Math.PI * x1) / 180)
                Cos = Math.Cos((Math.PI * x1) / 180)
                PI = Math.Cos(Math.PI / 2)
                If x1 = 0 Then
                    x3 = 83
                    y3 = 88
                Else
                    x3 = 83 + (Cos * 80)
                    y3 = 88 - (Sin * 88)
                End If
                ' The left eye uses the same ellipse, shifted by 400 instead of 130. At 90 degrees
                ' the end is 83 * 1.57 + 400 = 530 by 420, straight above the start (530, 548).
                xEndX = Int(x3) * 1.57 + 400
                xEndY = Int(y3) * 1.46 + 420
                If xEndX = 0 Then
                    xEndX = x5x1
                    xEndY = x5xx2
                End If
                e.Graphics.DrawLine(Pens.Blue, x5x1, x5xx2, xEndX, xEndY)

                ' The patient reader stays open while the axis lines are drawn and is closed only
                ' here. Columns 2, 3 and 6 were read from it above.
                dr3.Close()
                Riga = "Tabo"
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 375, 440)
                Riga = "Occhio Destro"
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 200, 580)
                Riga = "Occhio Sinistro"
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 500, 580)
                ' length and length2 set the size of the slanted dash drawn in place of a zero
                ' value. The sphere cell below shows the resulting points.
                Dim length As Integer = 5
                Dim length2 As Integer = 10
                Dim Sfera1 As String
                Dim Cilindro1 As String
                Dim Asse1 As String
                ' Right-eye (OD) far row. Each value is drawn at the grid column for its kind, and
                ' its x position is worked out from the length of the matching text box.
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_L_OD.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_L_OD.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_L_OD.Text
                ' The zero tests compare text, not numbers. Only the exact string "0.00" (sphere,
                ' cylinder) or "0" (axis) is replaced by the dash. Values such as "0.0", "-0.00"
                ' or an empty box are drawn as written.
                If Sfera1 <> "0.00" Then
                    ' The text is right-aligned by estimate, counting each character as 10 units.
                    ' A 5-character value such as "-1.25" starts at 180 - 50 = 130.
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, x4x - (SchedaPaziente.TextBoxLPR_Sfera_L_OD.Text.Length * 10), x4y)
                Else
                    ' The dash runs from (x - 70, y + 30) to (x + 15, y - 10), built from length 5
                    ' and length2 10. For this cell that is (110, 695) to (195, 655).
                    e.Graphics.DrawLine(Pens.Black, x4x - length * 14, x4y + (length2 * 3), x4x + length * 3, x4y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, x5x - (SchedaPaziente.TextBoxLPR_Cilindro_L_OD.Text.Length * 10), x4y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x5x - length * 14, x4y + (length2 * 3), x5x + length * 3, x4y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    ' Axis values sit a further 15 units to the left. A value of "90" starts at
                    ' 380 - 15 - 20 = 345.
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, x6x - 15 - (SchedaPaziente.TextBoxLPR_Asse_L_OD.Text.Length * 10), x4y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x6x - length * 14, x4y + (length2 * 3), x6x + length * 3, x4y - (length2 * 1))
                End If
                ' Middle (M) row at y 730, with the same rules as the far row.
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_M_OD.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_M_OD.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_M_OD.Text
                If Sfera1 <> "0.00" Then
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, x4x - (SchedaPaziente.TextBoxLPR_Sfera_M_OD.Text.Length * 10), x5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x4x - length * 14, x5y + (length2 * 3), x4x + length * 3, x5y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, x5x - (SchedaPaziente.TextBoxLPR_Cilindro_M_OD.Text.Length * 10), x5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x5x - length * 14, x5y + (length2 * 3), x5x + length * 3, x5y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, x6x - 15 - (SchedaPaziente.TextBoxLPR_Asse_M_OD.Text.Length * 10), x5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x6x - length * 14, x5y + (length2 * 3), x6x + length * 3, x5y - (length2 * 1))
                End If
                ' Near (V) row at y 795, with the same rules.
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_V_OD.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_V_OD.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_V_OD.Text
                If Sfera1 <> "0.00" Then
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, x4x - (SchedaPaziente.TextBoxLPR_Sfera_V_OD.Text.Length * 10), x6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x4x - length * 14, x6y + (length2 * 3), x4x + length * 3, x6y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, x5x - (SchedaPaziente.TextBoxLPR_Cilindro_V_OD.Text.Length * 10), x6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x5x - length * 14, x6y + (length2 * 3), x5x + length * 3, x6y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, x6x - 15 - (SchedaPaziente.TextBoxLPR_Asse_V_OD.Text.Length * 10), x6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, x6x - length * 14, x6y + (length2 * 3), x6x + length * 3, x6y - (length2 * 1))
                End If
                ' Left-eye (OS) rows use the z4y to z6y heights and the columns at x 475, 570 and
                ' 670. The zero tests and the alignment are the same as for the right eye.
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_L_OS.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_L_OS.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_L_OS.Text
                If Sfera1 <> "0.00" Then
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, y4y - (SchedaPaziente.TextBoxLPR_Sfera_L_OS.Text.Length * 10), z4y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y4y - length * 14, z4y + (length2 * 3), y4y + length * 3, z4y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, y5y - (SchedaPaziente.TextBoxLPR_Cilindro_L_OS.Text.Length * 10), z4y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y5y - length * 14, z4y + (length2 * 3), y5y + length * 3, z4y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, y6y - 15 - (SchedaPaziente.TextBoxLPR_Asse_L_OS.Text.Length * 10), z4y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y6y - length * 14, z4y + (length2 * 3), y6y + length * 3, z4y - (length2 * 1))
                End If
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_M_OS.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_M_OS.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_M_OS.Text
                If Sfera1 <> "0.00" Then
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, y4y - (SchedaPaziente.TextBoxLPR_Sfera_M_OS.Text.Length * 10), z5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y4y - length * 14, z5y + (length2 * 3), y4y + length * 3, z5y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, y5y - (SchedaPaziente.TextBoxLPR_Cilindro_M_OS.Text.Length * 10), z5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y5y - length * 14, z5y + (length2 * 3), y5y + length * 3, z5y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, y6y - 15 - (SchedaPaziente.TextBoxLPR_Asse_M_OS.Text.Length * 10), z5y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y6y - length * 14, z5y + (length2 * 3), y6y + length * 3, z5y - (length2 * 1))
                End If
                Sfera1 = SchedaPaziente.TextBoxLPR_Sfera_V_OS.Text
                Cilindro1 = SchedaPaziente.TextBoxLPR_Cilindro_V_OS.Text
                Asse1 = SchedaPaziente.TextBoxLPR_Asse_V_OS.Text
                If Sfera1 <> "0.00" Then
                    e.Graphics.DrawString(Sfera1, fontB, Brushes.Black, y4y - (SchedaPaziente.TextBoxLPR_Sfera_V_OS.Text.Length * 10), z6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y4y - length * 14, z6y + (length2 * 3), y4y + length * 3, z6y - (length2 * 1))
                End If
                If Cilindro1 <> "0.00" Then
                    e.Graphics.DrawString(Cilindro1, fontB, Brushes.Black, y5y - (SchedaPaziente.TextBoxLPR_Cilindro_V_OS.Text.Length * 10), z6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y5y - length * 14, z6y + (length2 * 3), y5y + length * 3, z6y - (length2 * 1))
                End If
                If Asse1 <> "0" Then
                    e.Graphics.DrawString(Asse1, fontB, Brushes.Black, y6y - 15 - (SchedaPaziente.TextBoxLPR_Asse_V_OS.Text.Length * 10), z6y)
                Else
                    e.Graphics.DrawLine(Pens.Black, y6y - length * 14, z6y + (length2 * 3), y6y + length * 3, z6y - (length2 * 1))
                End If
                ' Interpupillary distance: "0" or an empty box prints the to-be-determined text,
                ' and any other text is printed after the label.
                If SchedaPaziente.TextBoxRefDP.Text <> "0" And SchedaPaziente.TextBoxRefDP.Text <> "" Then
                    Riga = "Distanza interpupillare mm: " & SchedaPaziente.TextBoxRefDP.Text
                Else
                    Riga = "Distanza interpupillare mm: Da Determinare"
                End If
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 100, 860)

                ' Notes are wrapped into the area from (100, 920) to x 660, with 20 units per
                ' line, after a "NOTE: " prefix.
                If SchedaPaziente.TextBoxNote_Refrazione.Text <> "" Then
                    TextAreaPrint(sender, e, "NOTE: " & SchedaPaziente.TextBoxNote_Refrazione.Text, "Arial", 10, Brushes.Black, 100, 920, 660, 1020, 20, 0, 0)
                End If
                ' When the stamp box is ticked, each line of the stamp text is drawn in dark blue
                ' from (510, 1040), 20 units apart. The other three pages do the same with their
                ' own box and text (suffixes 2, 3 and 4).
                If SchedaPaziente.CheckBoxStampaTimbro.Checked Then
                    For I = 0 To SchedaPaziente.TextBoxStampaTimbro.Lines.Length - 1
                        e.Graphics.DrawString(SchedaPaziente.TextBoxStampaTimbro.Lines(I), fontB, Brushes.DarkBlue, 510, 1040 + (I * 20))
                    Next
                End If
            ' Two-column page. The right eye (OD) goes in the left half and the left eye (OS) in
            ' the right half, separated by a line at x 400.
            Case "Esame Obiettivo"
                Dim IDCliente As Integer = Int(SchedaPaziente.TextBoxIDCliente.Text)
                sql = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
                Dim Cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                Dim Dr3 As OleDbDataReader = Cmd3.ExecuteReader()
                Dr3.Read()
                Dim sesso As String
                Dim Riga As String
                sesso = Dr3.Item(6).ToString
                If sesso = "F" Or sesso = "D" Or sesso = "Donna" Or sesso = "Femmina" Then
                    Riga = "Sigora " & Dr3(2).ToString & " " & Dr3(3).ToString
                Else
                    Riga = "Sig. " & Dr3(2).ToString & " " & Dr3(3).ToString
                End If
                ' The name goes at (50, 100). The date goes at (650, 100) and comes from this
                ' class's DateTimePickerStampaVisitaOrtottica, not from SchedaPaziente, cut to ten
                ' characters as on the refraction page.
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 50, 100)
                Dr3.Close()
                Riga = "DATA " & Me.DateTimePickerStampaVisitaOrtottica.Value.Date.ToString.Substring(0, 10)
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 650, 100)
                ' Same DatiFatture row as the other pages, but here the header parts are joined
                ' into one string and printed as a single footer line instead of centered lines at
                ' the top.
                Dim CA As Integer
                sql = "Select count(*) FROM DatiFatture"
                Dim cmd777 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr777 As OleDbDataReader = cmd777.ExecuteReader
                dr777.Read()
                CA = dr777(0)
                dr777.Close()
                If CA > 0 Then
                    sql = "Select * FROM DatiFatture"
                    Dim cmdC As New OleDb.OleDbCommand(sql, objConnection)
                    Dim drC As OleDbDataReader = cmdC.ExecuteReader
                    drC.Read()
                    Dim logo As String
                    logo = drC(10)
                    If File.Exists(logo) Then
                        Dim imgLogo As Image = Image.FromFile(logo)
                        ' On this page the logo sits higher, at y 30.
                        e.Graphics.DrawImage(imgLogo, 300, 30, 200, 100)
                        imgLogo.Dispose()
                    End If
                    ' Each non-empty part is added with a trailing space. The labels and the
                    ' pairing rules for columns 4 to 8 match the centered header.
                    Riga = ""
                    If drC(1).ToString <> "" Then
                        Riga = Riga & drC(1).ToString & " "
                    End If
                    If drC(2).ToString <> "" Then
                        If drC(3).ToString <> "" Then
                            Riga = Riga & drC(2).ToString & "   N° " & drC(3).ToString & " "
                        Else
                            Riga = Riga & drC(2).ToString & " "
                        End If
                    End If
                    If drC(4).ToString <> "" Then
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = Riga & "CAP " & drC(4).ToString & " - " & drC(5).ToString & " - " & drC(6).ToString & " "
                            Else
                                Riga = Riga & "CAP " & drC(4).ToString & " - " & drC(5).ToString & " "
                            End If
                        End If
                    Else
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = Riga & drC(5).ToString & " - " & drC(6).ToString & " "
                            Else
                                Riga = Riga & drC(5).ToString & " "
                            End If
                        End If
                    End If

                    If drC(7).ToString <> "" Then
                        If drC(8).ToString <> "" Then
                            Riga = Riga & "Piva " & drC(7).ToString & " - CF " & drC(8).ToString & " "
                        Else
                            Riga = Riga & "Piva " & drC(7).ToString & " "
                        End If
                    Else
                        If drC(8).ToString <> "" Then
                            Riga = Riga & "CF " & drC(8).ToString & " "
                        End If
                    End If
                    If drC(9).ToString <> "" Then
                        Riga = Riga & drC(9).ToString & " "
                    End If
                    ' The footer starts at (10, 1140), with no centering or wrapping.
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 10, 1140)
                    drC.Close()


                End If
                ' The vertical divider at x 400, from y 140 to 1100, separates the two eye
                ' columns.
                e.Graphics.DrawLine(Pens.Black, 400, 140, 400, 1100)
                Dim CA2 As Integer = 0
                ' X2 = -20 shifts every left-column coordinate, so labels start at x 30 and values
                ' at x 100. CA2 counts the refraction blocks printed for this eye.
                Dim X2 As Integer = -20
                e.Graphics.DrawString("OD - Esame Obiettivo e Funzionale", fontB, Brushes.Black, X2 + 50, 140)
                ' Refraction rows appear only when the Refrazione page (CheckBox1) is also
                ' selected for this print.
                If Me.CheckBox1.Checked = True Then
                    ' A visus box holding only "/10" counts as empty. Any other text, including an
                    ' empty box, is printed.
                    If SchedaPaziente.TextBoxRef_Visus_Naturale_OD.Text <> "/10" Then
                        e.Graphics.DrawString("  Visus", font1, Brushes.Black, X2 + 50, 180)
                        e.Graphics.DrawString("Senza corr. " & SchedaPaziente.TextBoxRef_Visus_Naturale_OD.Text, font1, Brushes.Black, X2 + 120, 180)
                        CA2 = CA2 + 1
                    End If
                    ' The far correction row is printed if any of sphere, cylinder or axis differs
                    ' from its zero text. StpOK then shows the zero parts as dashes, so "0.00",
                    ' "-0.75" and "0" print as "Sf: ---- Ci: -0.75 As: ---".
                    If SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OD.Text <> "0" Then
                        e.Graphics.DrawString("(Lontano)", font1, Brushes.Black, X2 + 50, 200)
                        e.Graphics.DrawString("Con corr. Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OD.Text), font1, Brushes.Black, X2 + 120, 200)
                        CA2 = CA2 + 1
                    End If
                    ' The near correction row at y 240 gets the same uncorrected visus field above
                    ' it, at y 220, as the far row does.
                    If SchedaPaziente.TextBoxRef_Visus_Naturale_OD.Text <> "/10" Then
                        e.Graphics.DrawString("  Visus", font1, Brushes.Black, X2 + 50, 220)
                        e.Graphics.DrawString("Senza corr. " & SchedaPaziente.TextBoxRef_Visus_Naturale_OD.Text, font1, Brushes.Black, X2 + 120, 220)
                        CA2 = CA2 + 1
                    End If
                    If SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OD.Text <> "0" Then
                        e.Graphics.DrawString("(Vicino)", font1, Brushes.Black, X2 + 50, 240)
                        e.Graphics.DrawString("Con corr. Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OD.Text), font1, Brushes.Black, X2 + 120, 240)
                        CA2 = CA2 + 1
                    End If
                    Dim LIU_Sfera_L_OD As String
                    Dim LIU_Cilindro_L_OD As String
                    Dim LIU_Asse_L_OD As String
                    Dim LIU_Sfera_V_OD As String
                    Dim LIU_Cilindro_V_OD As String
                    Dim LIU_Asse_V_OD As String
                    LIU_Sfera_L_OD = SchedaPaziente.TextBoxLIU_Sfera_L_OD.Text
                    LIU_Cilindro_L_OD = SchedaPaziente.TextBoxLIU_Cilindro_L_OD.Text
                    LIU_Asse_L_OD = SchedaPaziente.TextBoxLIU_Asse_L_OD.Text
                    LIU_Sfera_V_OD = SchedaPaziente.TextBoxLIU_Sfera_V_OD.Text
                    LIU_Cilindro_V_OD = SchedaPaziente.TextBoxLIU_Cilindro_V_OD.Text
                    LIU_Asse_V_OD = SchedaPaziente.TextBoxLIU_Asse_V_OD.Text
                    ' The lenses-in-use heading at y 270 appears if any of the six far or near
                    ' values is non-zero. The far row (y 290) and the near row (y 310) each appear
                    ' only if one of their own three values is non-zero.
                    If LIU_Sfera_L_OD <> "0.00" Or LIU_Cilindro_L_OD <> "0.00" Or LIU_Asse_L_OD <> "0" Or LIU_Sfera_V_OD <> "0.00" Or LIU_Cilindro_V_OD <> "0.00" Or LIU_Asse_V_OD <> "0" Then
                        e.Graphics.DrawString("Lenti in uso ", font1, Brushes.Black, X2 + 50, 270)
                        If LIU_Sfera_L_OD <> "0.00" Or LIU_Cilindro_L_OD <> "0.00" Or LIU_Asse_L_OD <> "0" Then
                            e.Graphics.DrawString("Lontano Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_L_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_L_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_L_OD.Text), font1, Brushes.Black, X2 + 50, 290)
                        End If
                        If LIU_Sfera_V_OD <> "0.00" Or LIU_Cilindro_V_OD <> "0.00" Or LIU_Asse_V_OD <> "0" Then
                            e.Graphics.DrawString("Vicino Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_V_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_V_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_V_OD.Text), font1, Brushes.Black, X2 + 50, 310)
                        End If
                        ' CA2 goes up by one for the whole lenses block, whichever of its rows
                        ' were printed.
                        CA2 = CA2 + 1
                    End If
                    ' The blue "Refrazione" label at y 160 sits above the rows and is drawn only
                    ' when at least one block was printed.
                    If CA2 > 0 Then e.Graphics.DrawString("Refrazione", font1, Brushes.Blue, X2 + 50, 160)
                End If
                ' Each finding has a fixed slot, from a start y to an end y, with text from x 30
                ' to x 350. An empty finding leaves its slot blank; later findings do not move up.
                If SchedaPaziente.TextBoxAnnesi_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Annesi: " & SchedaPaziente.TextBoxAnnesi_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 340, X2 + 370, 400, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCongiuntiva_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Congiuntiva: " & SchedaPaziente.TextBoxCongiuntiva_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 420, X2 + 370, 480, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCornea_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Cornea: " & SchedaPaziente.TextBoxCornea_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 500, X2 + 370, 580, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCamera_anteriore_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Camera Anteriore: " & SchedaPaziente.TextBoxCamera_anteriore_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 600, X2 + 370, 700, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxIride_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Iride: " & SchedaPaziente.TextBoxIride_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 720, X2 + 370, 740, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxPupilla_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Pupilla: " & SchedaPaziente.TextBoxPupilla_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 780, X2 + 370, 820, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCristallino_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Cristallino: " & SchedaPaziente.TextBoxCristallino_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 840, X2 + 370, 880, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxFundus_OD.Text <> "" Then
                    TextAreaPrint(sender, e, "Fondo: " & SchedaPaziente.TextBoxFundus_OD.Text, "Arial", 10, Brushes.Black, X2 + 50, 900, X2 + 370, 980, 20, 0, 0)
                End If
                ' Tono: numeric text gets " mmHg" appended, and any other text is printed as
                ' typed.
                If SchedaPaziente.TextBoxTono_OD.Text <> "" Then
                    If IsNumeric(SchedaPaziente.TextBoxTono_OD.Text) Then
                        e.Graphics.DrawString("Tono: " & SchedaPaziente.TextBoxTono_OD.Text & " mmHg", font1, Brushes.Black, X2 + 50, 1000)
                    Else
                        e.Graphics.DrawString("Tono: " & SchedaPaziente.TextBoxTono_OD.Text, font1, Brushes.Black, X2 + 50, 1000)
                    End If
                End If
                ' Left-eye (OS) column. X1 = 360 puts labels at x 410 and values at x 480. Its
                ' text areas end at X1 + 350 = 710.
                Dim CA1 As Integer = 0
                Dim X1 As Integer = 360
                e.Graphics.DrawString("OS - Esame Obiettivo e Funzionale", fontB, Brushes.Black, X1 + 50, 140)
                ' The same rules as the OD column apply: uncorrected visus, far and near
                ' corrections and lenses in use, each counted in CA1.
                If Me.CheckBox1.Checked = True Then
                    If SchedaPaziente.TextBoxRef_Visus_Naturale_OS.Text <> "/10" Then
                        e.Graphics.DrawString("  Visus", font1, Brushes.Black, X1 + 50, 180)
                        e.Graphics.DrawString("Senza corr. " & SchedaPaziente.TextBoxRef_Visus_Naturale_OS.Text, font1, Brushes.Black, X1 + 120, 180)
                        CA1 = CA1 + 1
                    End If
                    If SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OS.Text <> "0" Then
                        e.Graphics.DrawString("(Lontano)", font1, Brushes.Black, X1 + 50, 200)
                        e.Graphics.DrawString("Con corr. Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OS.Text), font1, Brushes.Black, X1 + 120, 200)
                        CA1 = CA1 + 1
                    End If
                    If SchedaPaziente.TextBoxRef_Visus_Naturale_OS.Text <> "/10" Then
                        e.Graphics.DrawString("  Visus", font1, Brushes.Black, X1 + 50, 220)
                        e.Graphics.DrawString("Senza corr. " & SchedaPaziente.TextBoxRef_Visus_Naturale_OS.Text, font1, Brushes.Black, X1 + 120, 220)
                        CA1 = CA1 + 1
                    End If
                    If SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OS.Text <> "0" Then
                        e.Graphics.DrawString("(Vicino)", font1, Brushes.Black, X1 + 50, 240)
                        e.Graphics.DrawString("Con corr. Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OS.Text), font1, Brushes.Black, X1 + 120, 240)
                        CA1 = CA1 + 1
                    End If
                    Dim LIU_Sfera_L_OS As String
                    Dim LIU_Cilindro_L_OS As String
                    Dim LIU_Asse_L_OS As String
                    Dim LIU_Sfera_V_OS As String
                    Dim LIU_Cilindro_V_OS As String
                    Dim LIU_Asse_V_OS As String
                    LIU_Sfera_L_OS = SchedaPaziente.TextBoxLIU_Sfera_L_OS.Text
                    LIU_Cilindro_L_OS = SchedaPaziente.TextBoxLIU_Cilindro_L_OS.Text
                    LIU_Asse_L_OS = SchedaPaziente.TextBoxLIU_Asse_L_OS.Text
                    LIU_Sfera_V_OS = SchedaPaziente.TextBoxLIU_Sfera_V_OS.Text
                    LIU_Cilindro_V_OS = SchedaPaziente.TextBoxLIU_Cilindro_V_OS.Text
                    LIU_Asse_V_OS = SchedaPaziente.TextBoxLIU_Asse_V_OS.Text
                    If LIU_Sfera_L_OS <> "0.00" Or LIU_Cilindro_L_OS <> "0.00" Or LIU_Asse_L_OS <> "0" Or LIU_Sfera_V_OS <> "0.00" Or LIU_Cilindro_V_OS <> "0.00" Or LIU_Asse_V_OS <> "0" Then
                        e.Graphics.DrawString("Lenti in uso ", font1, Brushes.Black, X1 + 50, 270)
                        If LIU_Sfera_L_OS <> "0.00" Or LIU_Cilindro_L_OS <> "0.00" Or LIU_Asse_L_OS <> "0" Then
                            e.Graphics.DrawString("Lontano Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_L_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_L_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_L_OS.Text), font1, Brushes.Black, X1 + 50, 290)
                        End If
                        If LIU_Sfera_V_OS <> "0.00" Or LIU_Cilindro_V_OS <> "0.00" Or LIU_Asse_V_OS <> "0" Then
                            e.Graphics.DrawString("Vicino Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_V_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_V_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_V_OS.Text), font1, Brushes.Black, X1 + 50, 310)
                        End If
                        CA1 = CA1 + 1
                    End If
                    If CA1 > 0 Then e.Graphics.DrawString("Refrazione", font1, Brushes.Blue, X1 + 50, 160)
                End If
                ' Left-eye findings use the same slots as the right eye, except Pupilla, which
                ' starts at y 800 instead of 780.
                If SchedaPaziente.TextBoxAnnesi_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Annesi: " & SchedaPaziente.TextBoxAnnesi_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 340, X1 + 350, 400, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCongiuntiva_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Congiuntiva: " & SchedaPaziente.TextBoxCongiuntiva_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 420, X1 + 350, 480, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCornea_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Cornea: " & SchedaPaziente.TextBoxCornea_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 500, X1 + 350, 580, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCamera_anteriore_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Camera Anteriore: " & SchedaPaziente.TextBoxCamera_anteriore_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 600, X1 + 350, 700, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxIride_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Iride: " & SchedaPaziente.TextBoxIride_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 720, X1 + 350, 740, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxPupilla_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Pupilla: " & SchedaPaziente.TextBoxPupilla_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 800, X1 + 350, 820, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxCristallino_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Cristallino: " & SchedaPaziente.TextBoxCristallino_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 840, X1 + 350, 880, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxFundus_OS.Text <> "" Then
                    TextAreaPrint(sender, e, "Fondo: " & SchedaPaziente.TextBoxFundus_OS.Text, "Arial", 10, Brushes.Black, X1 + 50, 900, X1 + 350, 980, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxTono_OS.Text <> "" Then
                    If IsNumeric(SchedaPaziente.TextBoxTono_OS.Text) Then
                        e.Graphics.DrawString("Tono: " & SchedaPaziente.TextBoxTono_OS.Text & " mmHg", font1, Brushes.Black, X1 + 50, 1000)
                    Else
                        e.Graphics.DrawString("Tono: " & SchedaPaziente.TextBoxTono_OS.Text, font1, Brushes.Black, X1 + 50, 1000)
                    End If
                End If
                If SchedaPaziente.CheckBoxStampaTimbro2.Checked Then
                    For I = 0 To SchedaPaziente.TextBoxStampaTimbro2.Lines.Length - 1
                        e.Graphics.DrawString(SchedaPaziente.TextBoxStampaTimbro2.Lines(I), fontB, Brushes.DarkBlue, 510, 1040 + (I * 20))
                    Next
                End If
            ' Summary page: header, patient name and date, anamnesis, the list of examinations
            ' that have data, conclusions and an optional prescription.
            Case "Prescrizione"


                Dim IDCliente As Integer
                Dim Riga As String
                Dim CA As Integer
                ' Centered header from the first DatiFatture row, laid out like the refraction
                ' page: logo at (300, 50) and text lines from y 160 to 240.
                sql = "Select count(*) FROM DatiFatture"
                Dim cmd777 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr777 As OleDbDataReader = cmd777.ExecuteReader
                dr777.Read()
                CA = dr777(0)
                dr777.Close()
                If CA > 0 Then
                    sql = "Select * FROM DatiFatture"
                    Dim cmdC As New OleDb.OleDbCommand(sql, objConnection)
                    Dim drC As OleDbDataReader = cmdC.ExecuteReader
                    drC.Read()
                    Dim logo As String
                    logo = drC(10)
                    If File.Exists(logo) Then
                        Dim imgLogo As Image = Image.FromFile(logo)
                        e.Graphics.DrawImage(imgLogo, 300, 50, 200, 100)
                        imgLogo.Dispose()
                    End If
                    If drC(1).ToString <> "" Then
                        Riga = drC(1).ToString
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 160)
                    End If
                    If drC(2).ToString <> "" Then
                        If drC(3).ToString <> "" Then
                            Riga = drC(2).ToString & "   N° " & drC(3).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        Else
                            Riga = drC(2).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        End If
                    End If
                    If drC(4).ToString <> "" Then
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    Else
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    End If

                    If drC(7).ToString <> "" Then
                        If drC(8).ToString <> "" Then
                            Riga = "Piva " & drC(7).ToString & " - CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        Else
                            Riga = "Piva " & drC(7).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    Else
                        If drC(8).ToString <> "" Then
                            Riga = "CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    End If
                    If drC(9).ToString <> "" Then
                        Riga = drC(9).ToString
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 240)
                    End If
                    drC.Close()
                End If
                ' The patient name goes at (50, 260), using the same salutation rule as the other
                ' pages.
                IDCliente = Int(SchedaPaziente.TextBoxIDCliente.Text)
                sql = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
                Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()
                dr3.Read()
                Dim sesso As String
                sesso = dr3.Item(6).ToString
                If sesso = "F" Or sesso = "D" Or sesso = "Donna" Or sesso = "Femmina" Then
                    Riga = "Sigora " & dr3(2).ToString & " " & dr3(3).ToString
                Else
                    Riga = "Sig. " & dr3(2).ToString & " " & dr3(3).ToString
                End If
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 50, 260)
                dr3.Close()
                ' Unlike the other pages, the whole ToString of the conclusions date is printed,
                ' so the time part follows the date in the current culture's format.
                e.Graphics.DrawString("Data " & SchedaPaziente.DateTimePickerConclusioni.Value.Date.ToString, fontB, Brushes.Black, 600, 260)
                ' The anamnesis areas are 60 units apart, from y 300 to 480, each running from x
                ' 50 to 700. The last one is printed without a label.
                If SchedaPaziente.TextBoxAnamnesi_Remota.Text <> "" Then
                    TextAreaPrint(sender, e, "Anamnesi Familiare: " & SchedaPaziente.TextBoxAnamnesi_Remota.Text, "Arial", 10, Brushes.Black, 50, 300, 700, 340, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxAnamnesi_Allergie.Text <> "" Then
                    TextAreaPrint(sender, e, "Allergie: " & SchedaPaziente.TextBoxAnamnesi_Allergie.Text, "Arial", 10, Brushes.Black, 50, 360, 700, 400, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxAnamnesi_Farmaci.Text <> "" Then
                    TextAreaPrint(sender, e, "Frmaci: " & SchedaPaziente.TextBoxAnamnesi_Farmaci.Text, "Arial", 10, Brushes.Black, 50, 420, 700, 460, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxAnamnesi_Prossima.Text <> "" Then
                    TextAreaPrint(sender, e, SchedaPaziente.TextBoxAnamnesi_Prossima.Text, "Arial", 10, Brushes.Black, 50, 480, 700, 520, 20, 0, 0)
                End If
                ' Flags record which examination groups have data. Every group sets A3, so A3
                ' means at least one examination was filled in. Of these flags, only A1 and A3 are
                ' read later in this method.
                Dim A1, A2, A3 As Boolean
                Dim A4, A5, A6, A7, A8, A9, A10, A11, A12, A13 As Boolean
                Dim ElencoEseguito As String
                A1 = False
                A2 = False
                A3 = False
                A4 = False
                A5 = False
                A6 = False
                A7 = False
                A8 = False
                A9 = False
                A10 = False
                A11 = False
                A12 = False
                A13 = False
                ElencoEseguito = ""
                ' A1 is set when any of the eighteen finding boxes (nine per eye) has text; they
                ' are checked in six groups of three. Esame Obiettivo is then listed once, first.
                If (SchedaPaziente.TextBoxAnnesi_OD.Text <> "" Or SchedaPaziente.TextBoxCongiuntiva_OD.Text <> "" Or SchedaPaziente.TextBoxCornea_OD.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If (SchedaPaziente.TextBoxCamera_anteriore_OD.Text <> "" Or SchedaPaziente.TextBoxIride_OD.Text <> "" Or SchedaPaziente.TextBoxPupilla_OD.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If (SchedaPaziente.TextBoxCristallino_OD.Text <> "" Or SchedaPaziente.TextBoxFundus_OD.Text <> "" Or SchedaPaziente.TextBoxTono_OD.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If (SchedaPaziente.TextBoxAnnesi_OS.Text <> "" Or SchedaPaziente.TextBoxCongiuntiva_OS.Text <> "" Or SchedaPaziente.TextBoxCornea_OS.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If (SchedaPaziente.TextBoxCamera_anteriore_OS.Text <> "" Or SchedaPaziente.TextBoxIride_OS.Text <> "" Or SchedaPaziente.TextBoxPupilla_OS.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If (SchedaPaziente.TextBoxCristallino_OS.Text <> "" Or SchedaPaziente.TextBoxFundus_OS.Text <> "" Or SchedaPaziente.TextBoxTono_OS.Text <> "") Then
                    A1 = True
                    A3 = True
                End If
                If A1 = True Then ElencoEseguito = ElencoEseguito & "Esame Obiettivo,"
                ' Each further examination is added in this fixed order when either eye's box, or
                ' the single shared box, has text. Every entry ends with a comma.
                If (SchedaPaziente.TextBoxPachimetria_OD.Text <> "" Or SchedaPaziente.TextBoxPachimetria_OS.Text <> "") Then
                    A2 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Pachimetria,"
                End If
                If (SchedaPaziente.TextBoxGonioscopia_OD.Text <> "" Or SchedaPaziente.TextBoxGonioscopia_OS.Text <> "") Then
                    A12 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Gonioscopia,"
                End If
                If (SchedaPaziente.TextBoxTestHessLancaster_OD.Text <> "" Or SchedaPaziente.TextBoxTestHessLancaster_OS.Text <> "") Then
                    A9 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Test di Hess Lancaster,"
                End If
                If (SchedaPaziente.TextBoxOCT_OD.Text <> "" Or SchedaPaziente.TextBoxOCT_OS.Text <> "") Then
                    A5 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "OCT,"
                End If
                If (SchedaPaziente.TextBoxCampoVisivo_OD.Text <> "" Or SchedaPaziente.TextBoxCampoVisivo_OS.Text <> "") Then
                    A4 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Campo Visivo,"
                End If
                If (SchedaPaziente.TextBoxTopografia_OD.Text <> "" Or SchedaPaziente.TextBoxTopografia_OS.Text <> "") Then
                    A11 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Topografia,"
                End If
                If SchedaPaziente.TextBoxCoverTest.Text <> "" Then
                    A6 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Cover Test,"
                End If
                If SchedaPaziente.TextBoxMotilitàOculoEstrinseca.Text <> "" Then
                    A7 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Motilità Oculo Estrinseca,"
                End If
                If SchedaPaziente.TextBoxPuntoProssimoConvergenza.Text <> "" Then
                    A10 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Punto Prossimo Convergenza,"
                End If
                If SchedaPaziente.TextBoxLangII.Text <> "" Then
                    A8 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Lang II,"
                End If
                If SchedaPaziente.TextBoxTestIshihara.Text <> "" Then
                    A13 = True
                    A3 = True
                    ElencoEseguito = ElencoEseguito & "Test Ishihara,"
                End If
                ' Example: text in the right cornea box and in TextBoxOCT_OS gives "Eseguito:
                ' Esame Obiettivo,OCT, di cui si riporta allegato.", with the last comma kept
                ' before the closing phrase.
                ElencoEseguito = "Eseguito: " & ElencoEseguito & " di cui si riporta allegato."

                ' With no examination data at all, a bold notice is drawn at (50, 460). Otherwise
                ' the list is wrapped in the area starting at (50, 540).
                If A3 = False Then
                    e.Graphics.DrawString("Nessun esame eseguito.", fontB, Brushes.Black, 50, 460)
                Else
                    TextAreaPrint(sender, e, ElencoEseguito, "Arial", 10, Brushes.Black, 50, 540, 700, 580, 20, 0, 0)
                End If

                ' Conclusions are wrapped from (50, 640) to x 680, after their label.
                If SchedaPaziente.TextBoxConclusioni.Text <> "" Then
                    TextAreaPrint(sender, e, "Conclusioni: " & SchedaPaziente.TextBoxConclusioni.Text, "Arial", 10, Brushes.Black, 50, 640, 680, 740, 20, 0, 0)
                End If
                ' The prescription is printed without a label, and only when its checkbox on
                ' SchedaPaziente is ticked and its text is not empty. It has the tallest area,
                ' from y 760 to 1000.
                If SchedaPaziente.CheckBoxPrescrizione.Checked = True And SchedaPaziente.TextBoxPrescrizione.Text <> "" Then
                    TextAreaPrint(sender, e, SchedaPaziente.TextBoxPrescrizione.Text, "Arial", 10, Brushes.Black, 50, 760, 680, 1000, 20, 0, 0)
                End If
                If SchedaPaziente.CheckBoxStampaTimbro3.Checked Then
                    For I = 0 To SchedaPaziente.TextBoxStampaTimbro3.Lines.Length - 1
                        e.Graphics.DrawString(SchedaPaziente.TextBoxStampaTimbro3.Lines(I), fontB, Brushes.DarkBlue, 510, 1040 + (I * 20))
                    Next
                End If
            ' Orthoptic page: header, centered title, patient name and birth date, lenses in use
            ' and corrected refraction, then the orthoptic tests in fixed slots.
            Case "Visita Ortottica"
                ' Same count-then-read header block as the refraction and prescription pages, with
                ' the same positions.
                sql = "Select count(*) FROM DatiFatture"
                Dim cmd777 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr777 As OleDbDataReader = cmd777.ExecuteReader
                dr777.Read()
                Dim CA As Integer
                CA = dr777(0)
                dr777.Close()
                Dim Riga As String
                If CA > 0 Then
                    sql = "Select * FROM DatiFatture"
                    Dim cmdC As New OleDb.OleDbCommand(sql, objConnection)
                    Dim drC As OleDbDataReader = cmdC.ExecuteReader
                    drC.Read()
                    Dim logo As String
                    logo = drC(10)
                    If File.Exists(logo) Then
                        Dim imgLogo As Image = Image.FromFile(logo)
                        e.Graphics.DrawImage(imgLogo, 300, 50, 200, 100)
                        imgLogo.Dispose()
                    End If
                    If drC(1).ToString <> "" Then
                        Riga = drC(1).ToString
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 160)
                    End If
                    If drC(2).ToString <> "" Then
                        If drC(3).ToString <> "" Then
                            Riga = drC(2).ToString & "   N° " & drC(3).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        Else
                            Riga = drC(2).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 180)
                        End If
                    End If
                    If drC(4).ToString <> "" Then
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = "CAP " & drC(4).ToString & " - " & drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    Else
                        If drC(5).ToString <> "" Then
                            If drC(6).ToString <> "" Then
                                Riga = drC(5).ToString & " - " & drC(6).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            Else
                                Riga = drC(5).ToString
                                e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 200)
                            End If
                        End If
                    End If

                    If drC(7).ToString <> "" Then
                        If drC(8).ToString <> "" Then
                            Riga = "Piva " & drC(7).ToString & " - CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        Else
                            Riga = "Piva " & drC(7).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    Else
                        If drC(8).ToString <> "" Then
                            Riga = "CF " & drC(8).ToString
                            e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 220)
                        End If
                    End If
                    If drC(9).ToString <> "" Then
                        Riga = drC(9).ToString
                        e.Graphics.DrawString(Riga, font1, Brushes.Black, 400 - (Riga.Length * 8) / 2, 240)
                    End If
                    drC.Close()
                End If
                ' The title is centered with the same estimate of 8 units per character. Its 21
                ' characters give 400 - 84 = 316.
                e.Graphics.DrawString("VALUTAZIONE ORTOTTICA", fontB, Brushes.Black, 400 - (("VALUTAZIONE ORTOTTICA".Length * 8) / 2), 280)
                Dim IDCliente As Integer
                IDCliente = Int(SchedaPaziente.TextBoxIDCliente.Text)
                sql = "SELECT * FROM Anagrafica WHERE ID=" & IDCliente & ""
                Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()
                dr3.Read()
                Dim sesso As String
                sesso = dr3.Item(6).ToString
                If sesso = "F" Or sesso = "D" Or sesso = "Donna" Or sesso = "Femmina" Then
                    Riga = "Sigora " & dr3(2).ToString & " " & dr3(3).ToString
                Else
                    Riga = "Sig. " & dr3(2).ToString & " " & dr3(3).ToString
                End If
                e.Graphics.DrawString(Riga, fontB, Brushes.Black, 50, 300)

                ' Column 5 of the patient row is cut to its first ten characters for the birth
                ' date. The reader has to stay open until this read, so it is closed only
                ' afterwards.
                Riga = "Data di nascita: " & dr3.Item(5).ToString.Substring(0, 10)
                dr3.Close()
                e.Graphics.DrawString(Riga, font1, Brushes.Black, 50, 320)

                ' The "Lenti in uso" heading depends only on the far (L) values of both eyes. The
                ' four rows below are tested one by one: far rows at y 380 and near rows at y 400,
                ' OD at x 100 and OS at x 500.
                If SchedaPaziente.TextBoxLIU_Sfera_L_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_L_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_L_OD.Text <> "0" Or SchedaPaziente.TextBoxLIU_Sfera_L_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_L_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_L_OS.Text <> "0" Then
                    Riga = "Lenti in uso: "
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 50, 360)
                End If
                If SchedaPaziente.TextBoxLIU_Sfera_L_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_L_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_L_OD.Text <> "0" Then
                    Riga = "OD: Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_L_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_L_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_L_OD.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 100, 380)
                End If
                If SchedaPaziente.TextBoxLIU_Sfera_L_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_L_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_L_OS.Text <> "0" Then
                    Riga = "OS: Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_L_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_L_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_L_OS.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 500, 380)
                End If
                If SchedaPaziente.TextBoxLIU_Sfera_V_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_V_OD.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_V_OD.Text <> "0" Then
                    Riga = "VOD: Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_V_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_V_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_V_OD.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 100, 400)
                End If
                If SchedaPaziente.TextBoxLIU_Sfera_V_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Cilindro_V_OS.Text <> "0.00" Or SchedaPaziente.TextBoxLIU_Asse_V_OS.Text <> "0" Then
                    Riga = "VOS: Sf: " & StpOK(SchedaPaziente.TextBoxLIU_Sfera_V_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxLIU_Cilindro_V_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxLIU_Asse_V_OS.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 500, 400)
                End If
                ' Corrected refraction follows the same pattern: a heading at y 420 based on the
                ' far values, far rows at y 440 and near rows at y 460.
                If SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OD.Text <> "0" Or SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OS.Text <> "0" Then
                    Riga = "Refrazione: "
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 50, 420)
                End If
                If SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OD.Text <> "0" Then
                    Riga = "OD: Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OD.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 100, 440)
                End If
                If SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OS.Text <> "0" Then
                    Riga = "OS: Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPL_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPL_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPL_OS.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 500, 440)
                End If
                If SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OD.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OD.Text <> "0" Then
                    Riga = "VOD: Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OD.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OD.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OD.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 100, 460)
                End If
                If SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OS.Text <> "0.00" Or SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OS.Text <> "0" Then
                    Riga = "VOS: Sf: " & StpOK(SchedaPaziente.TextBoxRef_Sfera_CorrettoPV_OS.Text) & " Ci: " & StpOK(SchedaPaziente.TextBoxRef_Cilindro_CorrettoPV_OS.Text) & " As: " & StpOK(SchedaPaziente.TextBoxRef_Asse_CorrettoPV_OS.Text)
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 500, 460)
                End If
                ' The cover test has a far box and a near box. The label appears if either has
                ' text, and each box is wrapped into its own line area.
                If SchedaPaziente.TextBoxCoverTest.Text <> "" Or SchedaPaziente.TextBoxCoverTest2.Text <> "" Then
                    Riga = "Cover Test"
                    e.Graphics.DrawString(Riga, font1, Brushes.Black, 50, 480)
                    If SchedaPaziente.TextBoxCoverTest.Text <> "" Then
                        TextAreaPrint(sender, e, "Lontano: " & SchedaPaziente.TextBoxCoverTest.Text, "Arial", 10, Brushes.Black, 100, 500, 700, 520, 20, 0, 0)
                    End If
                    If SchedaPaziente.TextBoxCoverTest2.Text <> "" Then
                        TextAreaPrint(sender, e, "Vicino: " & SchedaPaziente.TextBoxCoverTest2.Text, "Arial", 10, Brushes.Black, 100, 540, 700, 560, 20, 0, 0)
                    End If
                End If
                ' Convergence, stereopsis and colour-vision results take fixed 60-unit slots
                ' starting at y 580, 640 and 700.
                If SchedaPaziente.TextBoxPuntoProssimoConvergenza.Text <> "" Then
                    TextAreaPrint(sender, e, "Convergenza: " & SchedaPaziente.TextBoxPuntoProssimoConvergenza.Text, "Arial", 10, Brushes.Black, 50, 580, 700, 620, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxLangII.Text <> "" Then
                    TextAreaPrint(sender, e, "Stereopsi: " & SchedaPaziente.TextBoxLangII.Text, "Arial", 10, Brushes.Black, 50, 640, 700, 680, 20, 0, 0)
                End If
                If SchedaPaziente.TextBoxTestIshihara.Text <> "" Then
                    TextAreaPrint(sender, e, "Test di Ishihara: " & SchedaPaziente.TextBoxTestIshihara.Text, "Arial", 10, Brushes.Black, 50, 700, 700, 740, 20, 0, 0)
                End If
                ' tst becomes 1 when either Hess Lancaster box has text. When both are filled, the
                ' two texts are joined by a line break, which TextAreaPrint turns into a new
                ' printed line. For example, "A" and "B" print as "Test di Hess Lancaster: A"
                ' followed by "B (in allegato)".
                Dim tst As Integer
                tst = 0
                If SchedaPaziente.TextBoxTestHessLancaster_OD.Text <> "" Then
                    Riga = SchedaPaziente.TextBoxTestHessLancaster_OD.Text
                    tst = 1
                    If SchedaPaziente.TextBoxTestHessLancaster_OS.Text <> "" Then
                        Riga = Riga & vbCrLf & SchedaPaziente.TextBoxTestHessLancaster_OS.Text
                    End If
                Else
                    If SchedaPaziente.TextBoxTestHessLancaster_OS.Text <> "" Then
                        Riga = SchedaPaziente.TextBoxTestHessLancaster_OS.Text
                        tst = 1
                    End If

                End If
                If tst = 1 Then
                    TextAreaPrint(sender, e, "Test di Hess Lancaster: " & Riga & " (in allegato)", "Arial", 10, Brushes.Black, 50, 760, 700, 800, 20, 0, 0)
                End If
                ' The advice text is printed after "Si consiglia: ", in the area from y 820 to
                ' 900.
                If SchedaPaziente.TextBoxNoteOrtottica.Text <> "" Then
                    TextAreaPrint(sender, e, "Si consiglia: " & SchedaPaziente.TextBoxNoteOrtottica.Text, "Arial", 10, Brushes.Black, 50, 820, 700, 900, 20, 0, 0)
                End If
                If SchedaPaziente.CheckBoxStampaTimbro4.Checked Then
                    For I = 0 To SchedaPaziente.TextBoxStampaTimbro4.Lines.Length - 1
                        e.Graphics.DrawString(SchedaPaziente.TextBoxStampaTimbro4.Lines(I), fontB, Brushes.DarkBlue, 510, 1040 + (I * 20))
                    Next
                End If
        End Select


        ' The last selected page ends the document: HasMorePages is cleared and the connection is
        ' closed. Any earlier page sets HasMorePages so that PrintPage is raised again, and the
        ' index moves on to the next name.
        If NumPagParziale = NumPagine - 1 Then
            e.HasMorePages = False
            objConnection.Close()

            ' The counters are reset and the page count is rebuilt from the checkboxes, so a
            ' second run of the same document, such as printing from the preview after it has been
            ' rendered, starts again at the first page. NomePagina stays as stampa built it.
            NumPagParziale = 0
            NumPagine = 0
            If CheckBox1.Checked = True Then
                NumPagine = NumPagine + 1
            End If

            If CheckBox2.Checked = True Then
                NumPagine = NumPagine + 1
            End If
            If CheckBox3.Checked = True Then
                NumPagine = NumPagine + 1
            End If
            If CheckBox4.Checked = True Then
                NumPagine = NumPagine + 1
            End If
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' The page fonts are disposed only here, after all drawing for the page is done.
        font1.Dispose()
        fontB.Dispose()

    End Sub
    ''' <summary>
    ''' Draws Testo word by word from (Xini, Yini). A new line, Interlinea units lower, starts
    ''' whenever the next word's estimated width would reach Xfin or a word ends with a line break.
    ''' Widths are estimated from character counts, not measured. Yfin limits only the optional
    ''' border, so lines keep going down while words remain. Rettangolo = 1 adds a blue border and
    ''' Linee = 1 adds blue rules. Every call in this class passes 0 for both.
    ''' </summary>
    Sub TextAreaPrint(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs, ByVal Testo As String, ByVal FontTypeP As String, ByVal FontSizeP As Integer, ByVal PenP As Brush, ByVal Xini As Integer, ByVal Yini As Integer, ByVal Xfin As Integer, ByVal Yfin As Integer, ByVal Interlinea As Integer, ByVal Rettangolo As Integer, Linee As Integer) ' Stampa un String senza interruzione di parola per il Font su margine destro, in più è possibile:
        '-Stampare un rettangolo percorso da linee
        Dim X1, Y1 As Integer
        X1 = Xini
        Y1 = Yini
        Dim NewLine As Integer
        Dim Riga As String = ""
        ' The border is drawn as four separate lines around the corners (Xini, Yini) and (Xfin,
        ' Yfin).
        If Rettangolo = 1 Then
            e.Graphics.DrawLine(Pens.Blue, Xini, Yini, Xini, Yfin)
            e.Graphics.DrawLine(Pens.Blue, Xini, Yfin, Xfin, Yfin)
            e.Graphics.DrawLine(Pens.Blue, Xfin, Yfin, Xfin, Yini)
            e.Graphics.DrawLine(Pens.Blue, Xfin, Yini, Xini, Yini)
        End If
        ' A space is added after each CRLF so that splitting on spaces leaves the break at the end
        ' of a token. For example, "ab" CRLF "cd ef" becomes the tokens "ab" plus break, "cd" and
        ' "ef". Two spaces in a row produce an empty token, which has zero width and adds one more
        ' space to the line.
        Dim v() As String = Testo.Replace(vbCrLf, vbCrLf & " ").Split(" ")
        Dim Testi As Integer
        Dim font1 As New Font(FontTypeP, FontSizeP)
        Dim x As Integer = v.Length
        For Testi = 0 To x - 1
            ' With Linee = 1, a rule is drawn at the bottom of the current line once for each
            ' word, so lines with several words get the same rule several times.
            If Linee = 1 Then ' linee orizontali
                e.Graphics.DrawLine(Pens.Blue, Xini, Y1 + Interlinea, Xfin, Y1 + Interlinea)
            End If
            ' Estimated width is characters times font size divided by 1.5, rounded to Integer. A
            ' 12-character word at size 10 counts as 80 units. The space after the word is not
            ' counted.
            NewLine = (v(Testi).Length * FontSizeP) / 1.5
            ' A word fits only when its right end stays strictly left of Xfin. With Xfin 700 and
            ' X1 already at 640, a 6-character word (40 units, ending at 680) fits, but a
            ' 9-character word (60 units, ending at 700) does not.
            If X1 + NewLine < Xfin Then
                ' A token that ends with a line break closes the current line: the break is
                ' removed, the line is drawn and the next line starts again at Xini.
                If v(Testi).Contains(vbCrLf) Then
                    Riga = Riga & v(Testi).Replace(vbCrLf, "")
                    e.Graphics.DrawString(Riga, font1, PenP, Xini, Y1)
                    Y1 = Y1 + Interlinea
                    X1 = Xini
                    Riga = ""
                Else
                    ' Otherwise the word joins the pending line with a trailing space, and X1
                    ' moves on by its width.
                    Riga = Riga + v(Testi) & " "
                    X1 = X1 + NewLine
                End If
            Else
                ' When the word does not fit, the pending line is drawn and the word starts the
                ' next line. If the very first word is already too wide, the pending line is
                ' empty, so an empty line is drawn and the word goes one line lower.
                e.Graphics.DrawString(Riga, font1, PenP, Xini, Y1)
                Y1 = Y1 + Interlinea
                X1 = Xini
                Riga = v(Testi) & " "
                X1 = X1 + NewLine
            End If
        Next
        ' Whatever is still pending after the last token is drawn here, so text without a final
        ' break is not lost. An empty Testo draws a single empty string.
        e.Graphics.DrawString(Riga, font1, PenP, Xini, Y1)
        font1.Dispose()
    End Sub
    ''' <summary>
    ''' Turns a zero reading into dashes for printing: exactly "0.00" becomes "----" and exactly "0"
    ''' becomes "---". Any other value, such as "0.0" or an empty string, is returned unchanged. The
    ''' comparisons are late-bound on Object values; with string arguments they compare text, so "0"
    ''' does not count as equal to "0.00".
    ''' </summary>
    Function StpOK(ByVal Testo As Object) As Object
        'sostituisce i 0 con i -
        Dim TestBack As Object
        TestBack = Testo
        If TestBack = "0.00" Then TestBack = "----"
        ' This second test cannot match a value the first test already replaced, because "----" is
        ' not "0".
        If TestBack = "0" Then TestBack = "---"
        Return TestBack
    End Function
End Class
