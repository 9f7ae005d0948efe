' Prints one invoice page each time the print system raises PrintPage, using counters kept on the
' form between calls. Each page draws a background image and the customer heading, which is read
' from the database by invoice number and year. It then draws the supplier block from the form's
' text boxes and the next slice of DataGridView1 rows, splitting long descriptions into
' 35-character lines. On the last page it groups all grid rows by four rates, computes amounts,
' tax and totals for the footer boxes, and resets the counters for the next job. Amounts are
' right-aligned by estimating about 5 units per character, and their formatting expects a comma as
' the decimal separator.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Class zModFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' STARTC, ENDC, RigaI, RIGHEfatte, NumPagParziale and NumPagine carry the position reached on
    ''' the previous page into this call. Setting e.HasMorePages to True makes the event fire again
    ''' for the next page. Any error after the background image jumps to L0, which logs it and
    ''' leaves HasMorePages False, so the job stops on that page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the On Error GoTo L0 below, a failure to open the connection or to draw the
        ' background image is skipped silently and printing goes on.
        On Error Resume Next
        Dim cmdstampaCOM As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdstampaCOM.Connection = objConnection
        Dim spazio As Integer = 0
        Dim fntX As New Font("Arial", 8)
        Dim fnt As New Font("Arial", 10)
        Dim fntG As New Font("Arial", 11, FontStyle.Bold)
        Dim fntS As New Font("Arial", 10)
        Dim fntB As New Font("Arial", 16, FontStyle.Bold)
        Dim fntC As New Font("Arial", 7, FontStyle.Bold)
        Dim IDFatt As Integer
        Dim command As MySqlCommand
        ' The background image is stretched to 800 by 1200 page units, and every coordinate below
        ' is placed against it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        On Error GoTo L0
        '**********Cerco l'ID***********
        Dim strsqlCreaID As String = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        ' Only invoices with an empty Numerazione match. If no row matches, Read returns False and
        ' Item(0) raises an error, so the page ends at L0 with only the background drawn.
        Dim cmd As New MySqlCommand(strsqlCreaID, objConnection)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim dbrID As MySqlDataReader
        dbrID = cmd.ExecuteReader()
        dbrID.Read()
        IDFatt = dbrID.Item(0)
        dbrID.Close()
        Dim sSQLstampaCOM As String
        ' The heading row is read by column position (1 to 9), so the column order of
        ' IntestazioneFatturaR is part of the printed layout.
        sSQLstampaCOM = "Select * FROM IntestazioneFatturaR Where Fattura=@Fattura"
        command = New MySqlCommand(sSQLstampaCOM, objConnection)
        command.Parameters.AddWithValue("@Fattura", IDFatt)
        Dim dbrCOMVett As MySqlDataReader
        dbrCOMVett = command.ExecuteReader
        dbrCOMVett.Read()
        Dim stringa As String
        stringa = dbrCOMVett.Item(1).ToString() ' Cliente intestazione
        e.Graphics.DrawString(stringa, fntG, Brushes.Black, 450, 40)
        stringa = "Via " & dbrCOMVett.Item(2).ToString() & " N° " & dbrCOMVett.Item(3).ToString() ' VIA E N. CIVICO DI FT INTE
        e.Graphics.DrawString(stringa, fntG, Brushes.Black, 450, 60)
        stringa = "CAP " & dbrCOMVett.Item(4).ToString() & " - " & dbrCOMVett.Item(5).ToString() & " - " & dbrCOMVett.Item(6).ToString() 'Localita di int Ft
        e.Graphics.DrawString(stringa, fntG, Brushes.Black, 450, 80)
        stringa = dbrCOMVett.Item(7).ToString() 'Punto sanitario
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 505, 175)
        stringa = dbrCOMVett.Item(8).ToString() 'Ora
        e.Graphics.DrawString(stringa, fntX, Brushes.Black, 640, 175)
        ' The health-region line is drawn only when column 9 is not empty, which leaves y=100
        ' blank otherwise.
        If dbrCOMVett.Item(9).ToString() <> "" Then ' Regione Sanitaria
            stringa = "Reg. Sanità N° " & dbrCOMVett.Item(9).ToString()
            e.Graphics.DrawString(stringa, fntG, Brushes.Black, 450, 100)
        End If
        ' The reader must be closed before another command runs on the same MySqlConnection.
        dbrCOMVett.Close()
        'INT FORNITORE
        stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 20)
        stringa = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 45)
        stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 70)
        stringa = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 95)
        '******Dati fissi interessati***********
        Dim dataIntFatt As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        stringa = "Fattura"
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 175) 'Tipo Fattura
        '****controllo se il lotto RT è presente***************
        If ComboBox10.Text <> " " Then
            ' Only a text of exactly one space counts as no lot, so an empty ComboBox10 still adds
            ' a trailing "/".
            stringa = TextBox24.Text & "/" & ComboBox10.Text
        Else
            stringa = TextBox24.Text
        End If
        ' The x position moves left 5 units per character of the number alone, so "125" starts at
        ' 195 and any lot suffix extends to the right.
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)
        stringa = dataIntFatt
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 280, 175)
        ' Current page over total pages, for example "2/3".
        stringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 375, 175)
        stringa = ComboBox4.Text 'TipoPagamento
        e.Graphics.DrawString(stringa, fnt, Brushes.Black, 40, 240)

        'Calcolo riga iniziale e riga finale di stampa
        If NumPagParziale >= NumPagine Then
            ' This page's range of print slots starts where the previous page stopped. On the last
            ' page it runs to NumeroRighe; otherwise it spans RigheAssegnatePerPagina slots. With
            ' 20 per page, page 1 covers slots 0-19 and page 2 covers 20-39.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        '---inizio stampa Righe Fattura
        Dim Acapo As Integer
        Dim ValoreNumerico As String
        Dim ValoreCalcolatoR As Integer
        For I = STARTC To ENDC - 1
            ' This is the same test as RIGHEfatte < NumeroRighe. Once every line is printed, the
            ' remaining slots draw nothing, but RigaI still advances.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, fnt, Brushes.Black, 40, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                ' Descriptions under 35 characters go on one line. Those of 35 or more take the
                ' splitting branch, where exactly 35 characters still gives a single piece.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, fnt, Brushes.Black, 148, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                    ' Exactly one comma means the grid text already has decimals, so it is printed
                    ' unchanged and moved 20 units right; otherwise ",00" is appended. For
                    ' example, "12" prints as "12,00" at x = 580 - 10 = 570, and "12,50" prints at
                    ' 580 - 25 + 20 = 575.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        spazio = 20
                        ValoreNumerico = ""
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & ValoreNumerico, fnt, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + spazio, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                    ' Column 5 follows the same rule against the 700 right edge.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        spazio = 20
                        ValoreNumerico = ""
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & ValoreNumerico, fnt, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + spazio, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                    RIGHEfatte = RIGHEfatte + 1

                Else
                    ' This is the number of 35-character pieces. A 50-character description gives
                    ' Int(50/35) + 1 = 2, printed as characters 0-34 and then 35-49 on the next
                    ' line.
                    ValoreCalcolatoR = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Acapo = 0
                    For f = 0 To ValoreCalcolatoR - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (f + 1) * 35 Then
                            Acapo = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * f, Acapo), fnt, Brushes.Black, 148, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                            I = I + 1
                        Else
                            Acapo = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (f * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * f, Acapo), fnt, Brushes.Black, 148, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                        End If

                    Next
                    ' Every description line is counted, matching the (length-1)\35+1 formula used
                    ' for NumeroRighe, so RIGHEfatte reaches NumeroRighe exactly when all rows are
                    ' printed.
                    RIGHEfatte = RIGHEfatte + ValoreCalcolatoR
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        spazio = 20
                        ValoreNumerico = ""
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & ValoreNumerico, fnt, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + spazio, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
                    '***** Per allineare a destra i nn da stampare dopo aver calcolato il totale non conosciamo 
                    ' il numero di spazi da inserire, quindi questo numero viene calcolato dopo moltiplicandolo per 
                    '5 si certo spazio da destra verso sinistra per allineare il numero al centesimo.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        spazio = 20
                        ValoreNumerico = ""
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & ValoreNumerico, fnt, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + spazio, 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))

                End If
                ' Columns 0 and 1 are joined, and x moves left 5 units per character of column 1
                ' only, so the text ends near x=460.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, fnt, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + I * 25 - (((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25))))
            End If
            ' RigaI moves to the next grid row even when the guard above skipped drawing.
            RigaI = RigaI + 1
        Next
        Dim VALOREDOUBV1 As Double = 0
        Dim VALOREDOUBV2 As Double = 0
        Dim VALOREDOUBV3 As Double = 0
        Dim VALOREDOUBV4 As Double = 0
        Dim VALOREDOUBI1 As Double = 0
        Dim VALOREDOUBI2 As Double = 0
        Dim VALOREDOUBI3 As Double = 0
        Dim VALOREDOUBI4 As Double = 0
        Dim VALOREINTB1 As Double = 0
        Dim VALOREINTB2 As Double = 0
        Dim VALOREINTB3 As Double = 0
        Dim VALOREINTB4 As Double = 0
        Dim VTOT As Double = 0
        Dim TotRigheFatt As String
        Dim TotDocumento As String = ""
        Dim ValoreCalcolatoNewR As String = ""
        ' The footer boxes and totals are printed only on the last page.
        If NumPagParziale >= NumPagine Then
            '****** Ultima pagina. **************
            For z = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(z).Cells(6).Value.ToString
                    Case FIVA1
                        VALOREDOUBV1 = VALOREDOUBV1 + DataGridView1.Rows(z).Cells(5).Value
                        VALOREINTB1 = VALOREINTB1 + DataGridView1.Rows(z).Cells(7).Value
                    Case FIVA2
                        VALOREDOUBV2 = VALOREDOUBV2 + DataGridView1.Rows(z).Cells(5).Value
                        VALOREINTB2 = VALOREINTB2 + DataGridView1.Rows(z).Cells(7).Value

                    Case FIVA3
                        VALOREDOUBV3 = VALOREDOUBV3 + DataGridView1.Rows(z).Cells(5).Value
                        VALOREINTB3 = VALOREINTB3 + DataGridView1.Rows(z).Cells(7).Value
                    Case FIVA4
                        VALOREDOUBV4 = VALOREDOUBV4 + DataGridView1.Rows(z).Cells(5).Value
                        VALOREINTB4 = VALOREINTB4 + DataGridView1.Rows(z).Cells(7).Value
                End Select
                VTOT = VTOT + DataGridView1.Rows(z).Cells(7).Value
                ' The footer is drawn once, inside the last iteration, when every bucket is
                ' complete.
                If z = DataGridView1.RowCount - 1 Then
                    ' This keeps the text up to one digit after the comma, so "1234,56" gives
                    ' "1234,5", and its length sets the x shift. With no comma, IndexOf is -1 and
                    ' only the first character is kept.
                    TotRigheFatt = VALOREDOUBV1.ToString.Substring(0, VALOREDOUBV1.ToString.IndexOf(",") + 2)
                    ' Padding rule: one decimal digit, as in "12,5", gets "0" and a 10-unit shift;
                    ' a whole number gets ",00" and no shift; two decimals print unchanged.
                    If UBound(Split(VALOREDOUBV1, ",")) = 1 Then
                        If VALOREDOUBV1.ToString.LastIndexOf(",") = VALOREDOUBV1.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf TotRigheFatt.LastIndexOf(",") = TotRigheFatt.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    ' The rate 1 row shows the percentage followed by the ComboBox6 text.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, fnt, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(VALOREDOUBV1 & ValoreNumerico, fnt, Brushes.Black, 210 - Int(TotRigheFatt.ToString.Length) * 5 + spazio, 873) 'Totale Iva Box 14
                    spazio = 0
                    ' Tax for rate 1 is fixed at zero: "0,00" converts to 0 under a comma culture
                    ' and prints as "0,00" with the added suffix.
                    VALOREDOUBI1 = "0,00" 'Totale Imposta Box 15
                    e.Graphics.DrawString(VALOREDOUBI1 & ",00", fnt, Brushes.Black, 300 - Int(VALOREDOUBI1.ToString.Length) * 5 + spazio, 873)
                    '******Riga 2*********
                    Dim VALOREDOUBV2NEW As String = VALOREDOUBV2.ToString.Substring(0, VALOREDOUBV2.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBV2, ",")) = 1 Then
                        If VALOREDOUBV2.ToString.LastIndexOf(",") = VALOREDOUBV2.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBV2NEW.LastIndexOf(",") = VALOREDOUBV2NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    ' The four rate rows are 22 units apart, at y = 873, 895, 917 and 939. Column
                    ' 5 sums are placed against x=210 and tax against x=300.
                    e.Graphics.DrawString(FIVA2 & "%", fnt, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(VALOREDOUBV2 & ValoreNumerico, fnt, Brushes.Black, 210 - Int(VALOREDOUBV2NEW.ToString.Length) * 5 + spazio, 895)
                    ' Tax is the bucket's column 5 minus column 7, times the rate over 100,
                    ' rounded half away from zero. For example, 150 - 50 = 100 at rate 10 gives
                    ' 10, and an exact 10,125 becomes 10,13.
                    VALOREDOUBI2 = (VALOREDOUBV2 - VALOREINTB2) / 100 * FIVA2
                    VALOREDOUBI2 = Math.Round(VALOREDOUBI2, 2, MidpointRounding.AwayFromZero)
                    Dim VALOREDOUBI2NEW As String = VALOREDOUBI2.ToString.Substring(0, VALOREDOUBI2.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBI2, ",")) = 1 Then
                        If VALOREDOUBI2.ToString.LastIndexOf(",") = VALOREDOUBI2.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBI2NEW.LastIndexOf(",") = VALOREDOUBI2NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(VALOREDOUBI2 & ValoreNumerico, fnt, Brushes.Black, 300 - Int(VALOREDOUBI2NEW.ToString.Length) * 5 + spazio, 895)
                    '**** Riga 3 ********8
                    Dim VALOREDOUBV3NEW As String = VALOREDOUBV3.ToString.Substring(0, VALOREDOUBV3.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBV3, ",")) = 1 Then
                        If VALOREDOUBV3.ToString.LastIndexOf(",") = VALOREDOUBV3.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBV3NEW.LastIndexOf(",") = VALOREDOUBV3NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", fnt, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(VALOREDOUBV3 & ValoreNumerico, fnt, Brushes.Black, 210 - Int(VALOREDOUBV3NEW.ToString.Length) * 5 + spazio, 917)
                    ' Rate 3 tax is computed the same way as rate 2.
                    VALOREDOUBI3 = (VALOREDOUBV3 - VALOREINTB3) / 100 * FIVA3
                    VALOREDOUBI3 = Math.Round(VALOREDOUBI3, 2, MidpointRounding.AwayFromZero)
                    Dim VALOREDOUBI3NEW As String = VALOREDOUBI3.ToString.Substring(0, VALOREDOUBI3.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBI3, ",")) = 1 Then
                        If VALOREDOUBI3.ToString.LastIndexOf(",") = VALOREDOUBI3.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBI3NEW.LastIndexOf(",") = VALOREDOUBI3NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If

                    e.Graphics.DrawString(VALOREDOUBI3 & ValoreNumerico, fnt, Brushes.Black, 300 - Int(VALOREDOUBI3NEW.ToString.Length) * 5 + spazio, 917)
                    '******* Riga 4 ********
                    Dim VALOREDOUBV4NEW As String = VALOREDOUBV4.ToString.Substring(0, VALOREDOUBV4.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBV4NEW, ",")) = 1 Then
                        If VALOREDOUBV4.ToString.LastIndexOf(",") = VALOREDOUBV4.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBV4NEW.LastIndexOf(",") = VALOREDOUBV4NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", fnt, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(VALOREDOUBV4 & ValoreNumerico, fnt, Brushes.Black, 210 - Int(VALOREDOUBV4NEW.ToString.Length) * 5 + spazio, 939)
                    ' Rate 4 tax is computed the same way as rate 2.
                    VALOREDOUBI4 = (VALOREDOUBV4 - VALOREINTB4) / 100 * FIVA4
                    VALOREDOUBI4 = Math.Round(VALOREDOUBI4, 2, MidpointRounding.AwayFromZero)
                    Dim VALOREDOUBI4NEW As String = VALOREDOUBI4.ToString.Substring(0, VALOREDOUBI4.ToString.IndexOf(",") + 2)
                    If UBound(Split(VALOREDOUBI4, ",")) = 1 Then
                        If VALOREDOUBI4.ToString.LastIndexOf(",") = VALOREDOUBI4.ToString.Length - 2 Then
                            spazio = 10
                            ValoreNumerico = "0"
                        ElseIf VALOREDOUBI4NEW.LastIndexOf(",") = VALOREDOUBI4NEW.Length - 1 Then
                            spazio = 20
                            ValoreNumerico = "00"
                        Else
                            ValoreNumerico = ""
                        End If
                    Else
                        spazio = 0
                        ValoreNumerico = ",00"
                    End If
                    e.Graphics.DrawString(VALOREDOUBI4 & ValoreNumerico, fnt, Brushes.Black, 300 - Int(VALOREDOUBI4NEW.ToString.Length) * 5 + spazio, 939)
                End If
            Next
            ' VTOT is replaced by the sum of the four column 7 buckets, so the per-row additions
            ' made in the loop are dropped and only rows with a matching rate count.
            VTOT = VALOREINTB1 + VALOREINTB2 + VALOREINTB3 + VALOREINTB4
            Dim VTOTNEW As String = VTOT.ToString.Substring(0, VTOT.ToString.IndexOf(",") + 2)
            '***************Imponibile
            If UBound(Split(VTOT, ",")) = 1 Then
                If VTOT.ToString.LastIndexOf(",") = VTOT.ToString.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf VTOTNEW.LastIndexOf(",") = VTOTNEW.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If

            ' Printed in the footer row at y=807, with its right edge near 250.
            e.Graphics.DrawString(VTOT & ValoreNumerico, fnt, Brushes.Black, 250 - Int(VTOTNEW.ToString.Length) * 5 + spazio, 807)
            '*************Totale Documento*********
            Dim TotDocument
            ' TotDocument is declared without a type, so it holds the Double sum as Object; its
            ' text form still uses the culture's comma decimals.
            TotDocument = (VALOREDOUBV1 + VALOREDOUBV2 + VALOREDOUBV3 + VALOREDOUBV4)
            TotDocumento = TotDocument.ToString.Substring(0, TotDocument.ToString.IndexOf(",") + 2)

            If UBound(Split(TotDocument, ",")) = 1 Then
                If TotDocument.ToString.LastIndexOf(",") = TotDocument.ToString.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf TotDocumento.LastIndexOf(",") = TotDocumento.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            ' The document total goes in the same row, with its right edge near 90.
            e.Graphics.DrawString(TotDocument & ValoreNumerico, fnt, Brushes.Black, 90 - Int(TotDocumento.ToString.Length) * 5 + spazio, 807)
            ' Multiplying the box texts by 1 forces a numeric conversion under the current
            ' culture. An empty box counts as 0; non-numeric text raises an error, which jumps to
            ' L0 and ends the page there.
            Dim totfattureB As Double = TotDocument - VTOT + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' For example, a document total of 1000 minus 800 of column 7 sums, plus 50, 0 and 0
            ' from the three boxes, gives 250.
            ValoreCalcolatoNewR = totfattureB.ToString.Substring(0, totfattureB.ToString.IndexOf(",") + 2)
            If UBound(Split(totfattureB, ",")) = 1 Then
                If totfattureB.ToString.LastIndexOf(",") = totfattureB.ToString.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf ValoreCalcolatoNewR.LastIndexOf(",") = ValoreCalcolatoNewR.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            ' Unlike the other totals, the x shift here uses the full string length, right edge
            ' near 700.
            e.Graphics.DrawString(totfattureB & ValoreNumerico, fnt, Brushes.Black, 700 - Int(totfattureB.ToString.Length) * 5 + spazio, 807)
            '*************Totale Imposta*********
            Dim TotImposta As Double = VALOREDOUBI1 + VALOREDOUBI2 + VALOREDOUBI3 + VALOREDOUBI4
            ' The tax total includes rate 1, which is always zero here.
            Dim TotImpostaNEW As String = TotImposta.ToString.Substring(0, TotImposta.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImposta, ",")) = 1 Then
                If TotImposta.ToString.LastIndexOf(",") = TotImposta.ToString.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf TotImpostaNEW.LastIndexOf(",") = TotImpostaNEW.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            e.Graphics.DrawString(TotImposta & ValoreNumerico, fnt, Brushes.Black, 595 - Int(TotImpostaNEW.ToString.Length) * 5 + spazio, 840)
            '***Riga 3
            Dim totfattureC As Object = totfattureB + TotImposta
            ' The amount printed here is the value at column 1, row 0 of DataGridView3; the sum
            ' assigned on the line before is overwritten.
            totfattureC = DataGridView3.Item(1, 0).Value
            If UBound(Split(totfattureC, ",")) = 1 Then
                spazio = 20
                ValoreNumerico = ""
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            e.Graphics.DrawString(totfattureC & ValoreNumerico, fnt, Brushes.Black, 700 - Int(totfattureC.ToString.Length) * 5 + spazio, 840)
            ' The three text boxes print as typed, with the same decimal padding, at fixed x 100,
            ' 250 and 430. Only the suffix follows the rule, since their position ignores the
            ' shift.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & ValoreNumerico, fnt, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & ValoreNumerico, fnt, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    spazio = 10
                    ValoreNumerico = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    spazio = 20
                    ValoreNumerico = "00"
                Else
                    ValoreNumerico = ""
                End If
            Else
                spazio = 0
                ValoreNumerico = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & ValoreNumerico, fnt, Brushes.Black, 430, 840)
            ' HasMorePages is False, so the print job ends after this page.
            e.HasMorePages = False 'NESSUN ALTRO FOGLIO DA STAMPARE NEL LOTTO
            ' Resetting the counters and recomputing NumeroRighe and NumPagine from the grid lets
            ' the next print job start at page 1, row 0, with no state from this one.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For R = 0 To DataGridView1.Rows.Count - 1
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(R).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' The page count is lines over lines per page, rounded up, and the 0,01 offset stops
            ' exact multiples from adding a page. With 20 per page, 40 lines give Int(2,99) = 2
            ' pages and 41 lines give Int(3,04) = 3.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))

            RIGHEfatte = 0
            RigaI = 0
        Else

            e.HasMorePages = True 'CONCATENA UN PAGINA DELLO STESSO LOTTO
            ' The higher page number raises the subtracted offset, so the next slice starts again
            ' at y=280.
            NumPagParziale = NumPagParziale + 1
        End If
        ' The connection is closed here when the page finishes without an error.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        ' Normal runs also fall through to this label, so Err.Number decides whether an error
        ' really happened.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error adds one line to Error.log in the startup folder, with day/month/year,
            ' hour:minute, the error number, Erl and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The readers and the connection are closed so that a later page or print can open and
            ' use the connection again.
            If dbrID IsNot Nothing Then dbrID.Close()
            If dbrCOMVett IsNot Nothing Then dbrCOMVett.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        ' The fonts are disposed on both paths, because the normal path also falls through L0.
        fntX.Dispose() : fnt.Dispose() : fntG.Dispose() : fntS.Dispose() : fntB.Dispose() : fntC.Dispose()
    End Sub
End Class
