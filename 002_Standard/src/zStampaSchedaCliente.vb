' Prints a customer sheet through a print preview, either as an empty ruled form or filled with
' data. The button handler picks one of two PrintDocument objects, and each helper rebuilds the
' preview dialog, binds the chosen document and optionally sets the printer. The preview then
' raises that document's PrintPage handler. The filled page reads header data, the customer
' record, visits and sold glasses from MySQL through the shared objConnection, and takes contact
' lens values straight from the text boxes of the zSchedaCliente form, whose TextBox35 supplies
' the customer ID for every query. Both page handlers draw the same frame geometry, so the two
' variants line up on paper.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class zStampaSchedaCliente

    ''' <summary>
    ''' Both connection strings are built from Principale's text boxes when this form instance is
    ''' constructed, so later edits to those boxes do not change this instance's connections.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' A checked CheckBox1 prints only the empty frame; otherwise the page is filled with the
    ''' customer's data.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked Then
            stampavisitabianca()
        Else
            stampavisita()
        End If
    End Sub


    Private Sub stampavisitabianca()

        ' A fresh dialog is created on every print, so it never carries the document or printer
        ' settings of a previous run.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        'Se e' stata scelta una stampante, assegno la stampante con cui effettuare la stampa
        If Not Principale.TextBox8.Text = "" Then
            ' An empty TextBox8 leaves the document on the system default printer.
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        ' Showing the preview is what raises PrintDocument1.PrintPage to render the page.
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' With On Error Resume Next, a failing drawing call is skipped and the rest of the page
        ' still draws.
        On Error Resume Next

        ' The outer frame runs from x 50 to 775 and y 150 to 1100. The line at y 350 closes the
        ' header block, the one at y 1000 opens the bottom band, and the vertical at x 400 splits
        ' the middle into two columns.
        e.Graphics.DrawLine(Pens.Black, 50, 150, 775, 150)
        e.Graphics.DrawLine(Pens.Black, 775, 150, 775, 1100)
        e.Graphics.DrawLine(Pens.Black, 775, 1100, 50, 1100)
        e.Graphics.DrawLine(Pens.Black, 50, 1100, 50, 150)

        e.Graphics.DrawLine(Pens.Black, 50, 350, 775, 350)

        e.Graphics.DrawLine(Pens.Black, 50, 1000, 775, 1000)
        e.Graphics.DrawLine(Pens.Black, 400, 350, 400, 1000)
    End Sub

    Private Sub stampavisita()

        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        ' Same setup as the blank print, but bound to PrintDocument2, whose handler fills the
        ' page.
        PrintPreviewDialog1.Document = PrintDocument2

        'Se e' stata scelta una stampante, assegno la stampante con cui effettuare la stampa
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Any failing statement, such as a missing row or a non-numeric customer number, is
        ' skipped and execution continues with the next line, so the page is still produced with
        ' whatever parts succeeded.
        On Error Resume Next
        Dim comando As New MySqlCommand
        ' The connection is opened here if needed; every query in this handler shares it, and it
        ' is closed and reopened around the glasses block below.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando.Connection = objConnection

        Dim FontCorriere, FontCorriereGrassetto, FontCorriereTesta, FontTitolo, FontCorriere7Grassetto, FontCorriere8 As Font

        FontCorriere = New System.Drawing.Font("Arial", 10) '19 caratteri
        FontCorriereGrassetto = New Font("Arial", 11, FontStyle.Bold)
        FontCorriereTesta = New Font("Arial", 10)
        FontTitolo = New Font("Arial", 16, FontStyle.Bold)
        FontCorriere7Grassetto = New Font("Arial", 7, FontStyle.Bold)
        FontCorriere8 = New Font("Arial", 8)

        e.Graphics.DrawLine(Pens.Black, 50, 150, 775, 150)
        e.Graphics.DrawLine(Pens.Black, 775, 150, 775, 1100)
        e.Graphics.DrawLine(Pens.Black, 775, 1100, 50, 1100)
        e.Graphics.DrawLine(Pens.Black, 50, 1100, 50, 150)

        e.Graphics.DrawLine(Pens.Black, 50, 350, 775, 350)

        e.Graphics.DrawLine(Pens.Black, 50, 1000, 775, 1000)
        e.Graphics.DrawLine(Pens.Black, 400, 350, 400, 1000)
        Dim stringa As String
        Dim update As MySqlClient.MySqlCommand

        ' Counting first lets the header be skipped when DatiFatture is empty, since only its
        ' first row is used.
        stringa = "Select count(*) FROM DatiFatture"
        update = New MySqlClient.MySqlCommand(stringa, objConnection)
        Dim dr As MySqlClient.MySqlDataReader
        dr = update.ExecuteReader
        dr.Read()
        Dim lunghezzaftt As Integer = dr(0)
        dr.Close()


        Dim lunghezza As Integer
        If lunghezzaftt > 0 Then
            stringa = "Select * FROM DatiFatture"
            update = New MySqlClient.MySqlCommand(stringa, objConnection)
            Dim DRgiacenz As MySqlClient.MySqlDataReader
            DRgiacenz = update.ExecuteReader
            DRgiacenz.Read()
            ' Column 10 holds an image file path. When the file exists it is drawn as a 200x100
            ' logo at the top left and disposed at once to release the file. In both branches,
            ' columns 1, 2, 3 and 5 are printed as two header lines at x 300.
            Dim utentis As String = DRgiacenz(10)
            If System.IO.File.Exists(utentis) Then
                Dim logo As Image = Image.FromFile(utentis)
                e.Graphics.DrawImage(logo, 50, 20, 200, 100)
                logo.Dispose()
                Dim ragsoc As String = DRgiacenz(1).ToString
                e.Graphics.DrawString(ragsoc, FontCorriereGrassetto, Brushes.Black, 300, 35)
                ragsoc = DRgiacenz(2).ToString + " N° " + DRgiacenz(3).ToString + " " + DRgiacenz(5).ToString
                e.Graphics.DrawString(ragsoc, FontCorriereGrassetto, Brushes.Black, 300, 55)
            Else
                Dim ragsoc As String = DRgiacenz(1).ToString
                e.Graphics.DrawString(ragsoc, FontCorriereGrassetto, Brushes.Black, 300, 35)
                ragsoc = DRgiacenz(2).ToString + " N° " + DRgiacenz(3).ToString + " " + DRgiacenz(5).ToString
                e.Graphics.DrawString(ragsoc, FontCorriereGrassetto, Brushes.Black, 300, 55)
            End If
            DRgiacenz.Close()
        End If


            Dim IdMontatura As Integer
            ' The value of TextBox35 on zSchedaCliente is the customer ID used by the Anagrafica
            ' query and, read again, by the visits and glasses queries.
            IdMontatura = Int(zSchedaCliente.TextBox35.Text)


            stringa = "SELECT * FROM Anagrafica WHERE ID=@id"
            Dim da_Anagrafica As MySqlClient.MySqlCommand
            da_Anagrafica = New MySqlClient.MySqlCommand(stringa, objConnection)
            da_Anagrafica.Parameters.AddWithValue("@id", IdMontatura)
            Dim DR_Anagrafica As MySqlClient.MySqlDataReader
            DR_Anagrafica = da_Anagrafica.ExecuteReader
            ' Only the first matching row is read, and columns are addressed by position, so a
            ' change in the Anagrafica column order moves the printed fields.
            DR_Anagrafica.Read()

            Dim dati As String
            'COGNOME, NOME E CODICE FISCALE
            dati = "COGNOME: " & DR_Anagrafica(2).ToString & "    NOME: " & DR_Anagrafica(3).ToString & "    CODICE FISCALE: " & DR_Anagrafica(4).ToString
            ' The header lines step 20 units down from y 160 and end at 280, inside the block that
            ' the line at y 350 closes.
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160)

            'Dati RESIDENZA E DOMICILIO
            dati = "RESIDENTE IN: Via " & DR_Anagrafica(8).ToString & " N°" & DR_Anagrafica(9).ToString & " - " & DR_Anagrafica(7).ToString & " (" & DR_Anagrafica(31).ToString & ") CAP " & DR_Anagrafica(10).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 20)
            dati = "DOMICILIATO IN: Via " & DR_Anagrafica(13).ToString & " N°" & DR_Anagrafica(14).ToString & " - " & DR_Anagrafica(12).ToString & " (" & DR_Anagrafica(32).ToString & ") CAP " & DR_Anagrafica(15).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 40)

            'DATI TELEFONO, FAX, CELLULARE, E-MAIL
            dati = "TELEFONO " & DR_Anagrafica(20).ToString & " - " & DR_Anagrafica(21).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 60)
            dati = "FAX " & DR_Anagrafica(22).ToString & " - " & DR_Anagrafica(23).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 80)
            dati = "CELLULARE " & DR_Anagrafica(24).ToString & " - " & DR_Anagrafica(25).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 100)
            dati = "E-MAIL " & DR_Anagrafica(18).ToString & " - " & DR_Anagrafica(19).ToString
            e.Graphics.DrawString(dati, FontCorriereGrassetto, Brushes.Black, 60, 160 + 120)


            DR_Anagrafica.Close()

            e.Graphics.DrawString("VISITE", FontTitolo, Brushes.Black, 180, 355) ' Solo intestazione tabella!

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            stringa = "SELECT count(*) FROM Visite WHERE Cliente=@cliente"
            Dim DAliVisite As New MySqlClient.MySqlCommand(stringa, objConnection)
            DAliVisite.Parameters.AddWithValue("@cliente", Int(zSchedaCliente.TextBox35.Text))
            Dim DRliVisite As MySqlClient.MySqlDataReader
            DRliVisite = DAliVisite.ExecuteReader
            DRliVisite.Read()
            ' The count sets how many rows the loop below reads, so the loop never calls Read past
            ' the end of the result set.
            Dim lunghezzalv As Integer = DRliVisite(0)
            DRliVisite.Close()
        If lunghezzalv > 0 Then
            stringa = "SELECT ID,Data,VisusND,VisusNS FROM Visite WHERE Cliente=@cliente ORDER BY Data DESC, ora DESC"
            Dim DAliVisite2 As New MySqlClient.MySqlCommand(stringa, objConnection)
            DAliVisite2.Parameters.AddWithValue("@cliente", Int(zSchedaCliente.TextBox35.Text))
            Dim DRliVisite2 As MySqlClient.MySqlDataReader
            DRliVisite2 = DAliVisite2.ExecuteReader
            ' At most 30 rows fit between y 380 and 960. For example, 45 visits give servo2 = 15,
            ' so i runs from 15 to 44 and y = 360 + (i+1)*20 - 300 goes from 380 to 960. Because
            ' the reader returns the newest visits first, those 30 rows are the 30 most recent.
            ' With 5 visits, servo2 is 0 and the rows land at y 380 to 460.
            Dim servo2 As Integer = lunghezzalv - 30
            If servo2 < 0 Then servo2 = 0
            For i As Integer = servo2 To lunghezzalv - 1
                DRliVisite2.Read()
                ' Each line shows the visit date, the visit ID and the VisusND and VisusNS values
                ' as tenths.
                e.Graphics.DrawString(DRliVisite2(1) & "  " & DRliVisite2(0) & "° Visus N  OD: " & DRliVisite2(2) & "/10 - OS: " & DRliVisite2(3) & "/10", FontCorriereGrassetto, Brushes.Black, 60, 360 + ((i + 1) * 20) - (servo2 * 20))
            Next i
            DRliVisite2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        '****************************
        '   OCCHIALI
        '****************************
        e.Graphics.DrawString("OCCHIALI", FontTitolo, Brushes.Black, 480, 355) ' Solo intestazione tabella!

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '-------------------------------------------------------
        stringa = "SELECT count(*) FROM Occhiali WHERE Cliente=@cliente AND VENDUTO='SI'"
        ' Only glasses marked VENDUTO='SI' are counted and listed, newest first by Data and then
        ' ora.
        Dim DAliOcchiali As New MySqlClient.MySqlCommand(stringa, objConnection)
        DAliOcchiali.Parameters.AddWithValue("@cliente", Int(zSchedaCliente.TextBox35.Text))
        Dim DRliOcchiali As MySqlClient.MySqlDataReader
        DRliOcchiali = DAliOcchiali.ExecuteReader
        DRliOcchiali.Read()
        Dim lunghezzaOcc As Integer = DRliOcchiali(0)
            DRliOcchiali.Close()
        If lunghezzaOcc > 0 Then
            stringa = "SELECT Montatura,Data,ID,ora FROM Occhiali WHERE (Cliente=@cliente AND VENDUTO='SI') ORDER BY Data DESC, ora DESC"
            Dim DAliOcchiali2 As New MySqlClient.MySqlCommand(stringa, objConnection)
            DAliOcchiali2.Parameters.AddWithValue("@cliente", Int(zSchedaCliente.TextBox35.Text))
            Dim DRliOcchiali2 As MySqlClient.MySqlDataReader
            DRliOcchiali2 = DAliOcchiali2.ExecuteReader
            Dim tabOcc As New DataTable
            ' Loading the whole result into a DataTable consumes the reader, so the per-row
            ' Montature lookups below can open their own readers on the same connection.
            tabOcc.Load(DRliOcchiali2)
            DRliOcchiali2.Close()
            ' This uses the same 30-row window as the visits. Row i - servo2 of the table maps the
            ' window back to indexes 0 to 29, which are the newest glasses, drawn at x 410 in the
            ' right column.
            Dim servo2 As Integer = lunghezzaOcc - 30
            If servo2 < 0 Then servo2 = 0
            For i As Integer = servo2 To lunghezzaOcc - 1
                Dim rigaOcc As DataRow = tabOcc.Rows(i - servo2)
                stringa = "SELECT Linea,Modello FROM Montature WHERE ID=@id"
                Dim dagetOcc As New MySqlClient.MySqlCommand(stringa, objConnection)
                ' Column 0, Montatura, is the ID looked up in Montature to print its Linea and
                ' Modello.
                dagetOcc.Parameters.AddWithValue("@id", rigaOcc(0))
                Dim DRGETOcc As MySqlClient.MySqlDataReader
                DRGETOcc = dagetOcc.ExecuteReader
                DRGETOcc.Read()

                Dim data As Date
                ' The Data value passes through its string form into a Date, and only the date
                ' part is printed.
                data = rigaOcc(1).ToString

                e.Graphics.DrawString(data.Date & " LINEA: " & DRGETOcc(0).ToString & " MOD: " & DRGETOcc(1).ToString, FontCorriere, Brushes.Black, 410, (360) + ((i + 1) * 20) - (servo2 * 20))

                DRGETOcc.Close()
            Next i
            DRliOcchiali2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()




        ' The bottom band between y 1000 and 1100 shows contact lens values taken straight from
        ' zSchedaCliente's text boxes rather than from the database. Each eye gets one line, at y
        ' 1040 and 1060, in 8-point type.
        e.Graphics.DrawString("LENTINE", FontTitolo, Brushes.Black, 350, 1010) ' Solo intestazione tabella!

        e.Graphics.DrawString("DX   PRODUTTORE: " & zSchedaCliente.TextBox72.Text & "  LAC: " & zSchedaCliente.TextBox71.Text & " SFERA: " & zSchedaCliente.TextBox69.Text & " CILINDRO: " & zSchedaCliente.TextBox68.Text & " ASSE: " & zSchedaCliente.TextBox67.Text & " R.BASE: " & zSchedaCliente.TextBox64.Text & " DIAMETRO: " & zSchedaCliente.TextBox63.Text, FontCorriere8, Brushes.Black, 60, 1040)
        e.Graphics.DrawString("DS   PRODUTTORE: " & zSchedaCliente.TextBox61.Text & "  LAC: " & zSchedaCliente.TextBox60.Text & " SFERA: " & zSchedaCliente.TextBox58.Text & " CILINDRO: " & zSchedaCliente.TextBox57.Text & " ASSE: " & zSchedaCliente.TextBox56.Text & " R.BASE: " & zSchedaCliente.TextBox53.Text & " DIAMETRO: " & zSchedaCliente.TextBox52.Text, FontCorriere8, Brushes.Black, 60, 1060)


        ' Today's date goes at the top right, above the frame.
        e.Graphics.DrawString(Date.Today.Date, FontCorriereGrassetto, Brushes.Black, 700, 100)
        Dim num As String = zSchedaCliente.TextBox35.Text
        ' Left-pads the customer number with zeros to six characters. For "42" the length is 2, so
        ' the loop runs for i from 0 to 3 and gives "000042"; a number of six or more characters
        ' is left unchanged.
        For i As Integer = 0 To 5 - zSchedaCliente.TextBox35.Text.Length
            num = "0" & num
        Next

        ' Drawn at x 610, y 330, just above the line that closes the header block.
        e.Graphics.DrawString("Cliente N°" & num, FontCorriereGrassetto, Brushes.Black, 610, 330)


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The fonts are created on each page render and released here at its end.
        FontCorriere.Dispose()
        FontCorriereGrassetto.Dispose()
        FontCorriereTesta.Dispose()
        FontTitolo.Dispose()
        FontCorriere7Grassetto.Dispose()
        FontCorriere8.Dispose()

    End Sub

    Private Sub zStampaSchedaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
