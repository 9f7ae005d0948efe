' Prints a customer record sheet through a print preview, either as an empty frame or filled with
' data from an Access database. Button1_Click uses CheckBox1 to choose which PrintDocument the
' preview dialog renders. PrintDocument2_PrintPage builds the filled sheet in this order: the shop
' header from DatiFatture, the customer row from Anagrafica, the newest visits and glasses, and
' then the contact lens values taken straight from SchedaCliente text boxes. The page handler
' reads the database path and printer name from Principale, and the customer ID from
' SchedaCliente.TextBox35. Both page handlers use On Error Resume Next, so a failing statement is
' skipped and drawing goes on.
Imports System.Data.OleDb
Imports System.IO
Public Class StampaSchedaCliente
    ''' <summary>
    ''' The connection string is built once, when the form is created, so changing
    ''' Principale.TextBox5 afterwards does not affect an open form. Every query in
    ''' PrintDocument2_PrintPage shares this connection, which is opened and closed around each
    ''' section.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' A checked CheckBox1 prints the blank layout, and an unchecked one prints the filled sheet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If CheckBox1.Checked = True Then
            stampavisitabianca()
        Else
            stampavisita()
        End If

    End Sub


    ''' <summary>
    ''' A new preview dialog is made each time, and the old one is disposed first. The printer name
    ''' is overridden only when Principale.TextBox8 is not empty; otherwise the document keeps its
    ''' current printer.
    ''' </summary>
    Private Sub stampavisitabianca()
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then

            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Draws the same frame and dividers as the filled sheet: a box from x 50 to 775 and y 150 to
    ''' 1100, rules at y 350 and 1000, and a vertical split at x 400 between them.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next
        'DISEGNO BORDO FOGLIO
        e.Graphics.DrawLine(Pens.Black, 50, 150, 775, 150)
        'destra
        e.Graphics.DrawLine(Pens.Black, 775, 150, 775, 1100)
        'sotto
        e.Graphics.DrawLine(Pens.Black, 775, 1100, 50, 1100)
        'sinistra
        e.Graphics.DrawLine(Pens.Black, 50, 1100, 50, 150)

        'riga sotto orari
        e.Graphics.DrawLine(Pens.Black, 50, 350, 775, 350)

        'riga sotto lenti
        e.Graphics.DrawLine(Pens.Black, 50, 1000, 775, 1000)

        'linea centrale separazione occhiali lenti
        e.Graphics.DrawLine(Pens.Black, 400, 350, 400, 1000)


    End Sub




    ''' <summary>
    ''' Same preview setup as stampavisitabianca, but it renders PrintDocument2, the filled sheet.
    ''' </summary>
    Private Sub stampavisita()


        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument2
        If Principale.TextBox8.Text <> "" Then

            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any exception in the steps below skips only the failing statement. The variables then keep
    ''' their earlier values and drawing continues.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next


        Dim ScriviDefault1 As New OleDbCommand

        Dim num_clienti As Integer
        Dim num_visite As Integer
        Dim num_occhiali As Integer
        Dim CodiceSql As String
        Dim comando_anagrafica As OleDbCommand
        Dim tabella_anagrafica As OleDbDataReader
        Dim comando_visite As OleDbCommand
        Dim tabella_visite As OleDbDataReader
        Dim comando_occhiali As OleDbCommand
        Dim tabella_occhiali As OleDbDataReader
        Dim riga As String
        Dim data As Date
        Dim N_ID As Integer
        Dim comando_montature As OleDbCommand
        Dim tabella_montature As OleDbDataReader
        Dim stringacliente As String

        ' The connection may still be closed from an earlier page render, because the sections
        ' below close it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ScriviDefault1.Connection = objConnection


        ' All of these fonts are disposed at the end of the handler.
        Dim Riparazione_Font As New Font("Arial", 10)
        Dim Testata_Font As New Font("Arial", 11, FontStyle.Bold)
        Dim Visite_Font As New Font("Arial", 10)
        Dim Titolo_Font As New Font("Arial", 16, FontStyle.Bold)
        Dim Lenti_Font_Piccolo As New Font("Arial", 7, FontStyle.Bold)
        Dim Lenti_Font As New Font("Arial", 8)
        Dim Lenti_Font_Molto_Piccolo As New Font("Arial", 6)

        Dim num_righe_visite As Integer
        Dim num_righe_occhiali As Integer


        'DISEGNO BORDO FOGLIO
        'riga sopra anagrafica
        e.Graphics.DrawLine(Pens.Black, 50, 150, 775, 150)
        'destra
        e.Graphics.DrawLine(Pens.Black, 775, 150, 775, 1100)
        'sotto
        e.Graphics.DrawLine(Pens.Black, 775, 1100, 50, 1100)
        'sinistra
        e.Graphics.DrawLine(Pens.Black, 50, 1100, 50, 150)

        'riga sotto anagrafica
        e.Graphics.DrawLine(Pens.Black, 50, 350, 775, 350)

        'riga sotto lenti
        e.Graphics.DrawLine(Pens.Black, 50, 1000, 775, 1000)

        'linea centrale separazione occhiali lenti
        e.Graphics.DrawLine(Pens.Black, 400, 350, 400, 1000)


        ' The rows are counted first so that Read and the column access below run only when
        ' DatiFatture has at least one row.
        stringacliente = "Select count(*) FROM DatiFatture"

        comando_anagrafica = New OleDbCommand(stringacliente, objConnection)
        tabella_anagrafica = comando_anagrafica.ExecuteReader
        tabella_anagrafica.Read()
        num_clienti = tabella_anagrafica(0)
        tabella_anagrafica.Close()


        '-----------------------------------scrittura riferimenti
        If num_clienti > 0 Then

            stringacliente = "Select * FROM DatiFatture"
            comando_anagrafica = New OleDbCommand(stringacliente, objConnection)
            tabella_anagrafica = comando_anagrafica.ExecuteReader
            ' Only the first DatiFatture row is used for the header.
            tabella_anagrafica.Read()



            ' Column 10 is treated as a logo file path. The two header text lines are identical in
            ' both branches at x 300, so the logo (200 by 100 at the top left) is the only
            ' difference.
            If File.Exists(tabella_anagrafica(10)) = True Then
                Dim logo As Image = Image.FromFile(tabella_anagrafica(10))
                e.Graphics.DrawImage(logo, 50, 20, 200, 100)
                ' Image.FromFile keeps the file locked until the image is disposed.
                logo.Dispose()

                riga = tabella_anagrafica(1).ToString
                e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 300, 35)

                riga = tabella_anagrafica(2).ToString & " N° " & tabella_anagrafica(3).ToString & " " & tabella_anagrafica(5).ToString
                e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 300, 55)
            Else
                riga = tabella_anagrafica(1).ToString
                e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 300, 35)

                riga = tabella_anagrafica(2).ToString & " N° " & tabella_anagrafica(3).ToString & " " & tabella_anagrafica(5).ToString
                e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 300, 55)

            End If

            tabella_anagrafica.Close()
        End If

        '-----------------------------------------------------stampa riga anagrafica

        N_ID = Int(SchedaCliente.TextBox35.Text)
        ' The ID comes from SchedaCliente.TextBox35 after Int conversion and is joined directly
        ' into the SQL text.
        CodiceSql = "SELECT * FROM Anagrafica WHERE ID=" & N_ID & ""
        comando_anagrafica = New OleDbCommand(CodiceSql, objConnection)
        tabella_anagrafica = comando_anagrafica.ExecuteReader
        tabella_anagrafica.Read()


        ' Columns are read by position, so the order of columns in the Anagrafica table must not
        ' change. Each line is 20 units below the last, from y 160 to 280, above the rule at 350.
        riga = "COGNOME: " & tabella_anagrafica(2).ToString & "    NOME: " & tabella_anagrafica(3).ToString & "    CODICE FISCALE: " & tabella_anagrafica(4).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 160)

        riga = "RESIDENTE IN: Via " & tabella_anagrafica(8).ToString & " N°" & tabella_anagrafica(9).ToString & " - " & tabella_anagrafica(7).ToString & " (" & tabella_anagrafica(31).ToString & ") CAP " & tabella_anagrafica(10).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 180)

        riga = "DOMICILIATO IN: Via " & tabella_anagrafica(13).ToString & " N°" & tabella_anagrafica(14).ToString & " - " & tabella_anagrafica(12).ToString & " (" & tabella_anagrafica(32).ToString & ") CAP " & tabella_anagrafica(15).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 200)

        riga = "TELEFONO " & tabella_anagrafica(20).ToString & " - " & tabella_anagrafica(21).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 220)

        riga = "FAX " & tabella_anagrafica(22).ToString & " - " & tabella_anagrafica(23).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 240)

        riga = "CELLULARE " & tabella_anagrafica(24).ToString & " - " & tabella_anagrafica(25).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 260)

        riga = "E-MAIL " & tabella_anagrafica(18).ToString & " - " & tabella_anagrafica(19).ToString
        e.Graphics.DrawString(riga, Testata_Font, Brushes.Black, 60, 280)

        tabella_anagrafica.Close()

        '---------------------------------------------------Stampa visite

        e.Graphics.DrawString("VISITE", Titolo_Font, Brushes.Black, 180, 355)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' This count sets the loop bounds below.
        CodiceSql = "SELECT count(*) FROM Visite WHERE Cliente=" & Int(SchedaCliente.TextBox35.Text) & ""

        comando_visite = New OleDbCommand(CodiceSql, objConnection)
        tabella_visite = comando_visite.ExecuteReader
        tabella_visite.Read()
        num_visite = tabella_visite(0)
        tabella_visite.Close()
        If num_visite > 0 Then

            ' Newest first: visits with the same Data are ordered by ora.
            CodiceSql = "SELECT ID,Data,VisusND,VisusNS FROM Visite WHERE Cliente=" & Int(SchedaCliente.TextBox35.Text) & " ORDER BY Data DESC, ora DESC"

            comando_visite = New OleDbCommand(CodiceSql, objConnection)
            tabella_visite = comando_visite.ExecuteReader

            ' At most 30 rows are printed. With 40 visits, num_righe_visite is 10 and i runs from
            ' 10 to 39, which gives 30 reads: the 30 newest rows.
            num_righe_visite = num_visite - 30
            If num_righe_visite < 0 Then num_righe_visite = 0

            For i = num_righe_visite To num_visite - 1
                tabella_visite.Read()
                ' The y position depends only on the offset from num_righe_visite. The first row
                ' lands at 380 and the 30th at 960, inside the section that ends at 1000. Columns
                ' 2 and 3 are printed as tenths for OD and OS.
                e.Graphics.DrawString(tabella_visite(1) & "  " & tabella_visite(0) & "° Visus N  OD: " & tabella_visite(2) & "/10 - OS: " & tabella_visite(3) & "/10", Testata_Font, Brushes.Black, 60, 360 + ((i + 1) * 20 - num_righe_visite * 20))

            Next

            tabella_visite.Close()

        End If

        ' The connection is closed here and reopened for the glasses section.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        '------------------------------------------------stampa occhiali


        e.Graphics.DrawString("OCCHIALI", Titolo_Font, Brushes.Black, 480, 355)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CodiceSql = "SELECT count(*) FROM Occhiali WHERE Cliente=" & Int(SchedaCliente.TextBox35.Text) & " "

        comando_occhiali = New OleDbCommand(CodiceSql, objConnection)
        tabella_occhiali = comando_occhiali.ExecuteReader
        tabella_occhiali.Read()
        num_occhiali = tabella_occhiali(0)
        tabella_occhiali.Close()
        If num_occhiali > 0 Then

            ' Same newest-first order and 30-row window as the visits, drawn in the right half
            ' starting at x 410.
            CodiceSql = "SELECT Montatura,Data,ID,ora FROM Occhiali WHERE (Cliente=" & Int(SchedaCliente.TextBox35.Text) & ") ORDER BY Data DESC, ora DESC"

            comando_occhiali = New OleDbCommand(CodiceSql, objConnection)
            tabella_occhiali = comando_occhiali.ExecuteReader

            num_righe_occhiali = num_occhiali - 30
            If num_righe_occhiali < 0 Then num_righe_occhiali = 0

            For i = num_righe_occhiali To num_occhiali - 1

                tabella_occhiali.Read()

                'stampare modello montatura

                CodiceSql = "SELECT Linea,Modello FROM Montature WHERE ID=" & tabella_occhiali(0)

                ' For each glasses row, the frame's Linea and Modello are looked up by the
                ' Montatura ID in column 0. This reader is closed before the next iteration.
                comando_montature = New OleDbCommand(CodiceSql, objConnection)
                tabella_montature = comando_montature.ExecuteReader
                tabella_montature.Read()

                ' Assigning the string to a Date converts it back. Taking .Date sets the time to
                ' midnight, so the concatenation prints only the date.
                data = tabella_occhiali(1).ToString
                e.Graphics.DrawString(data.Date & " LINEA: " & tabella_montature(0).ToString & " MOD: " & tabella_montature(1).ToString, Riparazione_Font, Brushes.Black, 410, 360 + ((i + 1) * 20 - num_righe_occhiali * 20))
                tabella_montature.Close()

            Next

            tabella_occhiali.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        ' The right-eye (DX) contact lens values come from the open SchedaCliente form, not from
        ' the database.
        riga = "DX   PRODUTTORE: " & SchedaCliente.TextBox72.Text & "  LAC: " & SchedaCliente.TextBox71.Text & " SFERA: " & SchedaCliente.TextBox69.Text & " CILINDRO: " & SchedaCliente.TextBox68.Text & " ASSE: " & SchedaCliente.TextBox67.Text & " R.BASE: " & SchedaCliente.TextBox64.Text & " DIAMETRO: " & SchedaCliente.TextBox63.Text

        Dim rigaA As String
        ' The left eye (DS) uses the matching set of SchedaCliente text boxes.
        rigaA = "DS   PRODUTTORE: " & SchedaCliente.TextBox61.Text & "  LAC: " & SchedaCliente.TextBox60.Text & " SFERA: " & SchedaCliente.TextBox58.Text & " CILINDRO: " & SchedaCliente.TextBox57.Text & " ASSE: " & SchedaCliente.TextBox56.Text & " R.BASE: " & SchedaCliente.TextBox53.Text & " DIAMETRO: " & SchedaCliente.TextBox52.Text

        e.Graphics.DrawString("LENTINE", Titolo_Font, Brushes.Black, 350, 1010)
        ' If either line is longer than 100 characters, both lines switch to the 6-point font so
        ' they stay the same size. Otherwise both use 8 point.
        If riga.Length > 100 Or rigaA.Length > 100 Then
            e.Graphics.DrawString(riga, Lenti_Font_Molto_Piccolo, Brushes.Black, 60, 1040)
            e.Graphics.DrawString(rigaA, Lenti_Font_Molto_Piccolo, Brushes.Black, 60, 1060)

        Else
            e.Graphics.DrawString(riga, Lenti_Font, Brushes.Black, 60, 1040)
            e.Graphics.DrawString(rigaA, Lenti_Font, Brushes.Black, 60, 1060)

        End If

        ' Today's date is printed at the top right.
        e.Graphics.DrawString(Date.Today.Date, Testata_Font, Brushes.Black, 700, 100)
        Dim NumeroRicevuta As String
        NumeroRicevuta = SchedaCliente.TextBox35.Text
        ' The loop runs 6 minus the length times, so the ID is padded to six digits. For example,
        ' "42" (length 2) runs i from 0 to 3 and becomes "000042". An ID of six or more characters
        ' is left as it is.
        For i = 0 To 5 - SchedaCliente.TextBox35.Text.Length
            NumeroRicevuta = "0" & NumeroRicevuta
        Next
        e.Graphics.DrawString("Cliente N°" & NumeroRicevuta, Testata_Font, Brushes.Black, 610, 330)

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Riparazione_Font.Dispose()
        Testata_Font.Dispose()
        Visite_Font.Dispose()
        Titolo_Font.Dispose()
        Lenti_Font_Piccolo.Dispose()
        Lenti_Font.Dispose()
        Lenti_Font_Molto_Piccolo.Dispose()

    End Sub

    Private Sub StampaSchedaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
