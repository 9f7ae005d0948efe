' Prints the DDT one page at a time from the PrintDocument1.PrintPage event. Each page gets a
' background image, a company header read from the first DatiDDT record, recipient and transport
' details from the form's text and combo boxes, and up to 20 rows of DataGridView1. The handler is
' raised once per page, and paging relies on STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe
' and RIGHEfatte, which keep their values between calls, so NumeroRighe and NumPagine must already
' hold the row and page counts before the first page. The last page also gets a VAT summary and
' totals, after which those values are reset for the next job; the Errore block resets them the
' same way and logs the error.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call renders one page and disposes the fonts and logo it created, on both the normal
    ''' and the error path. Amounts are laid out on the assumption that a comma is the decimal
    ''' separator in their string form.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until errors are routed to Errore further down, a failure while opening the connection
        ' or drawing the background is skipped and drawing carries on.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objReaderCommand As New OleDbCommand

        objReaderCommand.Connection = objConnection
        ' DECIMALI is the extra x offset for an amount that already shows decimals: 20 units in
        ' that case, otherwise 0.
        Dim DECIMALI As Integer = 0
        Dim STAMPA As Font
        Dim STAMPATotaleSmall As Font
        Dim STAMPA2 As Font
        Dim STAMPA3 As Font
        Dim STAMPA4 As Font
        Dim STAMPADatiCliente1 As Font
        Dim logo As Image = Nothing
        'STAMPARE!!!!!****************************************************
        STAMPA = New Font("Arial", 8)
        ' These fonts are created on every page and disposed at the end of the handler, whichever
        ' path is taken.
        STAMPATotaleSmall = New Font("Arial", 10)
        STAMPA2 = New Font("Arial", 11, FontStyle.Bold)
        STAMPA3 = New Font("Arial", 10)
        STAMPA4 = New Font("Arial", 16, FontStyle.Bold)
        STAMPADatiCliente1 = New Font("Arial", 7, FontStyle.Bold)


        ' The full-page background is drawn first, stretched to 800 x 1200, so every later string
        ' overlays it; all coordinates below are positions on that template.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        'STAMPA INTESTAZIONE AZIENDA
        On Error GoTo Errore
        'AZIENDE
        Dim sapPATH As String
        Dim sapCOGNOMENOME As String
        Dim sapCAP As String
        Dim deststr As String
        Dim destsap As String
        Dim sapCITTAcliente As String
        Dim sapVIAeleCliente As String
        ' Only the first DatiDDT record is read: columns 1 to 9 give the header lines and column
        ' 10 a logo file path. From here on, errors jump to the Errore block.
        Dim sQuery As String = "Select * FROM DatiDDT"
        Dim objDatiCommand As New OleDbCommand(sQuery, objConnection)
        Dim objReader As OleDbDataReader = objDatiCommand.ExecuteReader()
        objReader.Read()

        sapPATH = objReader(10)

        ' When the logo file exists, the header sits under the 200 x 100 logo in the 7-point font
        ' with 10-unit line spacing. Otherwise it starts at y 20 in the 11-point bold font with
        ' 25-unit spacing.
        If System.IO.File.Exists(sapPATH) Then
            logo = Image.FromFile(sapPATH)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)

            'Nome + cognome
            deststr = objReader(1).ToString
            e.Graphics.DrawString(deststr, STAMPADatiCliente1, System.Drawing.Brushes.Black, 40, 111)

            'TIPO ELE + VIA + NUMERO
            deststr = objReader(2).ToString & "   N° " & objReader(3).ToString
            e.Graphics.DrawString(deststr, STAMPADatiCliente1, System.Drawing.Brushes.Black, 40, 111 + 10)

            'CAP + CITTA + PROVINCIA
            deststr = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
            e.Graphics.DrawString(deststr, STAMPADatiCliente1, System.Drawing.Brushes.Black, 40, 111 + 20)

            'PIVA + CF
            deststr = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
            e.Graphics.DrawString(deststr, STAMPADatiCliente1, System.Drawing.Brushes.Black, 40, 111 + 30)

            'Reg. Sanità N°
            deststr = "Reg. " & "Sanità N° " & objReader(9).ToString
            e.Graphics.DrawString(deststr, STAMPADatiCliente1, System.Drawing.Brushes.Black, 40, 111 + 40)

        Else
            'Nome + cognome
            deststr = objReader(1).ToString
            e.Graphics.DrawString(deststr, STAMPA2, System.Drawing.Brushes.Black, 40, 20)

            'TIPO ELE + VIA + NUMERO
            deststr = objReader(2).ToString & "   N° " & objReader(3).ToString
            e.Graphics.DrawString(deststr, STAMPA2, System.Drawing.Brushes.Black, 40, 20 + 25)

            'CAP + CITTA + PROVINCIA
            deststr = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
            e.Graphics.DrawString(deststr, STAMPA2, System.Drawing.Brushes.Black, 40, 20 + 50)

            'PIVA + CF
            deststr = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
            e.Graphics.DrawString(deststr, STAMPA2, System.Drawing.Brushes.Black, 40, 20 + 75)

            'Reg. Sanità N°
            deststr = "Reg. " & "Sanità N° " & objReader(9).ToString
            e.Graphics.DrawString(deststr, STAMPA2, System.Drawing.Brushes.Black, 40, 20 + 100)
        End If

        ' Closed here on the normal path; the Errore block closes it if an error hits before this
        ' line.
        objReader.Close()
        'DESTINATARIO
        destsap = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' Recipient name and address come straight from the form's text boxes, not the database,
        ' and are stacked at x 450 with 20-unit spacing.
        e.Graphics.DrawString(destsap, STAMPA3, System.Drawing.Brushes.Black, 450, 40)
        sapVIAeleCliente = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(sapVIAeleCliente, STAMPA3, System.Drawing.Brushes.Black, 450, 60)
        sapCITTAcliente = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(sapCITTAcliente, STAMPA3, System.Drawing.Brushes.Black, 450, 80)

        sapCOGNOMENOME = TextBox8.Text
        e.Graphics.DrawString(sapCOGNOMENOME, STAMPA3, System.Drawing.Brushes.Black, 505, 175)
        sapCAP = TextBox9.Text
        e.Graphics.DrawString(sapCAP, STAMPA, System.Drawing.Brushes.Black, 640, 175)
        'PRODOTTI
        Dim DataINS As Date

        ' The day/month/year string is converted implicitly to Date by the current culture; text
        ' that is not a valid date raises an error and sends control to Errore before any row is
        ' drawn.
        DataINS = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        deststr = "DDT"
        e.Graphics.DrawString(deststr, STAMPA3, System.Drawing.Brushes.Black, 40, 175)
        deststr = ComboBox7.Text & " " & ComboBox11.Text
        e.Graphics.DrawString(deststr, STAMPA3, System.Drawing.Brushes.Black, 210, 175)
        deststr = DataINS
        e.Graphics.DrawString(deststr, STAMPA3, System.Drawing.Brushes.Black, 280, 175)
        ' Page counter such as 2/3; NumPagParziale is advanced at the end of each non-final page.
        deststr = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(deststr, STAMPA3, System.Drawing.Brushes.Black, 375, 175)

        deststr = "Motivo del DDT : " & TextBox23.Text
        e.Graphics.DrawString(deststr, STAMPA3, System.Drawing.Brushes.Black, 280, 235)
        deststr = "Vettore : " & TextBox26.Text
        e.Graphics.DrawString(deststr, STAMPA, System.Drawing.Brushes.Black, 40, 205)
        deststr = "Porto : " & TextBox25.Text
        e.Graphics.DrawString(deststr, STAMPA, System.Drawing.Brushes.Black, 280, 205)
        deststr = "Destinazione : " & TextBox24.Text
        e.Graphics.DrawString(deststr, STAMPA, System.Drawing.Brushes.Black, 505, 205)

        ' Built field by field without zero padding, so day 5 of month 3 prints as 5/3/ followed
        ' by the year.
        deststr = "Inizio Trasporto : " & DateTimePicker1.Value.Date.Day.ToString() & "/" & DateTimePicker1.Value.Date.Month.ToString() & "/" & DateTimePicker1.Value.Date.Year.ToString()
        e.Graphics.DrawString(deststr, STAMPA, System.Drawing.Brushes.Black, 40, 240)
        '*******************************************************************************************************
        deststr = "Timbro e Firma"
        e.Graphics.DrawString(deststr, STAMPA, System.Drawing.Brushes.Black, 390, 860)
        Dim y As String
        Dim i As Integer
        'Disegna Linee
        If (NumPagParziale >= NumPagine) Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20

        End If
        For i = STARTC To ENDC - 1 Step 1
            'STAMPARE TUTTE LE RIGHE PRENOTATE '
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Rows are 25 units apart, and the page offset brings each page back to y 280: on
                ' page 2, row 20 gives 280 + 500 - 500 = 280. Columns 0 and 1 move 5 units left
                ' per character of column 1.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, STAMPATotaleSmall, System.Drawing.Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, STAMPATotaleSmall, System.Drawing.Brushes.Black, 40, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, STAMPATotaleSmall, System.Drawing.Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Exactly one comma (UBound 1) means the value already shows decimals, so it is
                ' drawn as is and 20 units further right; otherwise ",00" is appended. "12,5"
                ' lands at 580 - 20 + 20 = 580, and "12" becomes "12,00" at 580 - 10 = 570.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString(), ",")) = 1 Then
                    DECIMALI = 20
                    y = ""
                Else
                    DECIMALI = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + DECIMALI, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Column 5 follows the same comma rule, aligned near x 700.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString(), ",")) = 1 Then
                    DECIMALI = 20
                    y = ""
                Else
                    DECIMALI = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + DECIMALI, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Counts the rows printed so far; the guard above reads it on later pages.
                RIGHEfatte = i + 1
            End If

        Next

        Dim str As String

        ' The VAT summary and totals are drawn only on the last page.
        If (NumPagParziale >= NumPagine) Then

            Dim IMPONIBILEesente As Double = 0
            Dim CODICEIVA4 As Double = 0
            Dim CODICEIVA10 As Double = 0
            Dim IMPONIBILE22 As Double = 0
            Dim CODICEIVA22 As Double = 0

            Dim TASSE4 As Double = 0
            Dim TASSE10 As Double = 0
            Dim TASSE22 As Double = 0

            Dim ImportoTotale As Double = 0
            Dim TotIMPONIBILE As Double = 0
            Dim ESENTE As Double = 0
            Dim TotIVA As Double = 0
            Dim TotTasse As Double = 0
            Dim IMPONIBILEstr As String = ""
            Dim TASSEstr As String = ""

            ' Totals cover every row of DataGridView1, not just this page's window.
            For k = 0 To DataGridView1.RowCount - 1

                ' Column 6 picks the bucket: column 5 is added to the per-rate amount and column 7
                ' to a matching second sum. "0" and "Esente" share a bucket, and any other code
                ' only reaches the running ImportoTotale, which is recomputed after the loop.
                Select Case DataGridView1.Rows(k).Cells(6).Value.ToString

                    Case "0"
                        IMPONIBILEesente = IMPONIBILEesente + DataGridView1.Rows(k).Cells(5).Value
                        TotIMPONIBILE += DataGridView1.Rows(k).Cells(7).Value
                    Case "Esente"
                        IMPONIBILEesente = IMPONIBILEesente + DataGridView1.Rows(k).Cells(5).Value
                        TotIMPONIBILE += DataGridView1.Rows(k).Cells(7).Value
                    Case "4"
                        CODICEIVA4 = CODICEIVA4 + DataGridView1.Rows(k).Cells(5).Value
                        ESENTE += DataGridView1.Rows(k).Cells(7).Value
                    Case "10"
                        CODICEIVA10 = CODICEIVA10 + DataGridView1.Rows(k).Cells(5).Value
                        TotIVA += DataGridView1.Rows(k).Cells(7).Value
                    Case "20"
                        IMPONIBILE22 = IMPONIBILE22 + DataGridView1.Rows(k).Cells(5).Value
                        TotTasse += DataGridView1.Rows(k).Cells(7).Value
                End Select


                ImportoTotale += DataGridView1.Rows(k).Cells(7).Value

                ' The summary block is drawn once, when k reaches ENDC - 1. On this page ENDC
                ' equals NumeroRighe, so when that matches the grid's row count this happens at
                ' the last row, after all sums are complete.
                If k = ENDC - 1 Then

                    ' Keeps the text up to one character after the comma, used only to estimate
                    ' width: "123,45" gives "123,4", five characters, which shifts the amount 25
                    ' units left. With no comma, IndexOf returns -1 and only the first character
                    ' is kept.
                    Dim strIzzo As String = IMPONIBILEesente.ToString.Substring(0, IMPONIBILEesente.ToString.IndexOf(",") + 2)
                    If UBound(Split(IMPONIBILEesente, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString("Esente " & ComboBox6.Text, STAMPATotaleSmall, System.Drawing.Brushes.Black, 54, 873)
                    e.Graphics.DrawString(IMPONIBILEesente & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 210 - Int(strIzzo.ToString.Length) * 5 + DECIMALI, 873)

                    DECIMALI = 0
                    ' The second column of the exempt line prints this fixed amount with ",00"
                    ' appended; the same variable is added into str2 below.
                    CODICEIVA22 = "0,00"
                    e.Graphics.DrawString(CODICEIVA22 & ",00", STAMPATotaleSmall, System.Drawing.Brushes.Black, 300 - Int(CODICEIVA22.ToString.Length) * 5 + DECIMALI, 873)


                    Dim strIza As String = CODICEIVA4.ToString.Substring(0, CODICEIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(CODICEIVA4, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString("4%", STAMPATotaleSmall, System.Drawing.Brushes.Black, 97, 873 + 22)
                    e.Graphics.DrawString(CODICEIVA4 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 210 - Int(strIza.ToString.Length) * 5 + DECIMALI, 873 + 22)

                    ' Tax is charged on the bucket's column 5 sum minus its column 7 sum, rounded
                    ' to cents away from zero: 150 and 50 give 100 / 100 * 4 = 4.
                    TASSE4 = ((CODICEIVA4 - ESENTE) / 100) * 4
                    TASSE4 = Math.Round(TASSE4, 2, MidpointRounding.AwayFromZero)

                    Dim strTassa4 As String = TASSE4.ToString.Substring(0, TASSE4.ToString.IndexOf(",") + 2)

                    If UBound(Split(TASSE4, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(TASSE4 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 300 - Int(strTassa4.ToString.Length) * 5 + DECIMALI, 873 + 22)


                    Dim strIzz As String = CODICEIVA10.ToString.Substring(0, CODICEIVA10.ToString.IndexOf(",") + 2)
                    If UBound(Split(CODICEIVA10, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString("10%", STAMPATotaleSmall, System.Drawing.Brushes.Black, 90, 873 + 44)
                    e.Graphics.DrawString(CODICEIVA10 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 210 - Int(strIzz.ToString.Length) * 5 + DECIMALI, 873 + 44)


                    ' Same pattern at 10%: 300 and 100 give 200 / 100 * 10 = 20.
                    TASSE10 = ((CODICEIVA10 - TotIVA) / 100) * 10
                    TASSE10 = Math.Round(TASSE10, 2, MidpointRounding.AwayFromZero)


                    Dim strTassa10 As String = TASSE10.ToString.Substring(0, TASSE10.ToString.IndexOf(",") + 2)
                    If UBound(Split(TASSE10, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(TASSE10 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 300 - Int(strTassa10.ToString.Length) * 5 + DECIMALI, 873 + 44)


                    str = IMPONIBILE22.ToString.Substring(0, IMPONIBILE22.ToString.IndexOf(",") + 2)
                    If UBound(Split(str, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString("20%", STAMPATotaleSmall, System.Drawing.Brushes.Black, 90, 873 + 66)
                    e.Graphics.DrawString(IMPONIBILE22 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 210 - Int(str.ToString.Length) * 5 + DECIMALI, 873 + 66)

                    ' Same pattern at 20%: 250 and 50 give 200 / 100 * 20 = 40.
                    TASSE22 = ((IMPONIBILE22 - TotTasse) / 100) * 20
                    TASSE22 = Math.Round(TASSE22, 2, MidpointRounding.AwayFromZero)

                    Dim strTassa22 As String = TASSE22.ToString.Substring(0, TASSE22.ToString.IndexOf(",") + 2)

                    If UBound(Split(TASSE22, ",")) = 1 Then
                        DECIMALI = 20
                        y = ""
                    Else
                        DECIMALI = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(TASSE22 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 300 - Int(strTassa22.ToString.Length) * 5 + DECIMALI, 873 + 66)


                End If

            Next

            ' Replaces the loop's running sum with the total of the four column 7 buckets, so rows
            ' whose column 6 code matched no case drop out.
            ImportoTotale = (TotIMPONIBILE + ESENTE + TotIVA + TotTasse)
            Dim strTotimponibile As String = ImportoTotale.ToString.Substring(0, ImportoTotale.ToString.IndexOf(",") + 2)

            If UBound(Split(ImportoTotale, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If

            e.Graphics.DrawString(ImportoTotale & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 250 - Int(strTotimponibile.ToString.Length) * 5 + DECIMALI, 873 - 66)

            ' Sum of the four column 5 buckets, held as Object so that the string and Split calls
            ' below work on its converted text.
            Dim str1 As Object = (IMPONIBILEesente + CODICEIVA4 + CODICEIVA10 + IMPONIBILE22)
            IMPONIBILEstr = str1.ToString.Substring(0, str1.ToString.IndexOf(",") + 2)

            If UBound(Split(str1, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(str1 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 90 - Int(IMPONIBILEstr.ToString.Length) * 5 + DECIMALI, 873 - 66)

            ' Multiplying by 1 makes TextBox15, 16 and 17 numeric; text that cannot be converted
            ' raises an error and jumps to Errore.
            Dim TOTsenzaIVA As Double = str1 - ImportoTotale + (TextBox15.Text * 1) + (TextBox16.Text * 1) + (TextBox17.Text * 1)
            TASSEstr = TOTsenzaIVA.ToString.Substring(0, TASSEstr.ToString.IndexOf(",") + 2)

            If UBound(Split(TOTsenzaIVA, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TOTsenzaIVA & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 700 - Int(TOTsenzaIVA.ToString.Length) * 5 + DECIMALI, 873 - 66)

            ' Sum of the three computed taxes plus the fixed CODICEIVA22 amount, drawn at y 840.
            Dim str2 As Double = (CODICEIVA22 + TASSE4 + TASSE10 + TASSE22)
            Dim str2str As String = str2.ToString.Substring(0, str2.ToString.IndexOf(",") + 2)

            If UBound(Split(str2, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If

            e.Graphics.DrawString(str2 & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 595 - Int(str2str.ToString.Length) * 5 + DECIMALI, 873 - 33)

            Dim strTot As Object = (TOTsenzaIVA + str2)
            ' The figure printed in the overall total position comes from DataGridView3's first
            ' row, second column.
            strTot = DataGridView3.Item(1, 0).Value
            If UBound(Split(strTot, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(strTot & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 700 - Int(strTot.ToString.Length) * 5 + DECIMALI, 873 - 33)


            ' The three text box values are reprinted as typed, with ",00" added when they lack
            ' exactly one comma; DECIMALI does not change their fixed x positions.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 100, 873 - 33)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 250, 873 - 33)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                DECIMALI = 20
                y = ""
            Else
                DECIMALI = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & y, STAMPATotaleSmall, System.Drawing.Brushes.Black, 430, 873 - 33)
            'NON STAMPARE PIù PAGINE
            e.HasMorePages = False
            ' HasMorePages is now False, so the job ends here; the paging state is reset so the
            ' next print starts again from row 0 on page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            'PER STAMPAR NUOVA ORDINAZIONE
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages hold 20 rows, and the -0.01 stops exact multiples from adding a page: 20 rows
            ' give Int(1.99) = 1, 21 give Int(2.04) = 2. An empty grid gives 0, which the
            ' last-page test treats as final on page 1.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            'RESET
            RIGHEfatte = 0
        Else
            ' Requests another page, which raises this handler again with ENDC carried over from
            ' this call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        '************************************************
        If objConnection.State = ConnectionState.Open Then
            ' Closed after every page; the next call reopens it at the top.
            objConnection.Close()
        End If
' The normal path also falls through to this label; Err.Number is then 0 and only the disposal
' below runs.
Errore:
        If Err.Number <> 0 Then
            ' objReader is Nothing when the error occurred before the query ran.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Same reset as on the last page, so a failed job leaves no half-advanced window
            ' behind. HasMorePages keeps its default of False here, so printing stops after this
            ' page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim erroreLog As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application's startup folder, with
            ' day/month/year, hour:minute, Err.Number, Err.Erl and the description; AppendAllText
            ' creates the file if it does not exist.
            File.AppendAllText(erroreLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
        ' Runs on both paths; logo stays Nothing when no logo file was found or the error came
        ' before it was loaded.
        If logo IsNot Nothing Then
            logo.Dispose()
        End If
        STAMPA.Dispose()
        STAMPATotaleSmall.Dispose()
        STAMPA2.Dispose()
        STAMPA3.Dispose()
        STAMPA4.Dispose()
        STAMPADatiCliente1.Dispose()

    End Sub

    ''' <summary>
    ''' Marks every key press as handled, so characters typed into ComboBox3 are discarded.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

End Class
