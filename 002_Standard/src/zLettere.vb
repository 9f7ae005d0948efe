' Prints a letter to a customer. The body text from TextBox3 is word-wrapped into rows of at most
' 110 characters, held in DataGridView3, and a print preview then draws those rows 28 per page.
' When the form is shown, it first checks that a DatiFatture company record exists and closes
' itself if not; it then loads the recipient's name and address for IDCliente into TextBox4. The
' PrintPage handler runs once per page and keeps its place in class-level counters, so
' PreparaRighe must fill the grid and antemprimastampa must reset those counters before each
' preview. The first page also carries the company header, the recipient block and the subject
' line.
Imports System.IO
Imports System.Drawing.Printing

Public Class zLettere
    ''' <summary>
    ''' Jet OLE DB connection whose data source path is read from Principale.TextBox5 when the form
    ''' is created.
    ''' </summary>
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection built from Principale's address, database, user and password boxes when the
    ''' form is created, so later edits to those boxes are not picked up. Each method below opens it
    ''' only if it is closed and closes it when done.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Paging state shared by antemprimastampa and successive PrintPage calls: NumeroRighe is the
    ''' grid row count, NumPagine the page total, NumPagParziale the page being drawn, STARTC/ENDC
    ''' the half-open row range of that page and RIGHEfatte the rows drawn so far.
    ''' </summary>
    Private NumeroRighe As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer = 0
    Private ENDC As Integer = 0
    Private NumPagine As Integer
    Private RIGHEfatte As Integer = 0
    Private RigaI As Integer = 0
    Private Immediata As Integer = 0
    ''' <summary>
    ''' Rows per page; PrintPage spaces rows 25 units apart, so a full page body spans 700 units.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer = 28
    Private IDCliente As Integer

    ''' <summary>
    ''' The grid must be rebuilt before the preview, since the page count and every printed row come
    ''' from DataGridView3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PreparaRighe()
        Call antemprimastampa()
    End Sub
    ''' <summary>
    ''' Wraps TextBox3 into DataGridView3 rows, with column 0 holding the row index and column 1 the
    ''' text. Words gather in Parola and the line in progress in Riga, while RowStringa is Riga with
    ''' the new word tried on. A row is emitted when that trial exceeds 110 characters, at a
    ''' carriage return plus line feed, or at the end of the text. Empty text leaves the grid empty.
    ''' </summary>
    Private Sub PreparaRighe()
        Dim Carattere, RowStringa, Riga As String
        Dim ConteggioCaratteri, ConteggioCaratteriSplit As Integer
        Dim Testo, Parola As String
        Testo = ""
        RowStringa = ""
        Riga = ""
        Parola = ""
        Carattere = ""
        ' Maximum line width in characters.
        ConteggioCaratteri = 110
        ConteggioCaratteriSplit = 0
        Dim conta As Integer = 0
        DataGridView3.Rows.Clear()
        Testo = TextBox3.Text
        ' The inner loop advances i itself while reading a word; the For loop's own step then
        ' skips the space that ended it.
        For i As Integer = 0 To Testo.Length - 1

            Do While Not Testo.Substring(i, 1) = " "
                'Se trova un a capo (ChrW(13) & ChrW(10)) chiude la riga
                If Asc(Testo.Substring(i, 1).ToString()) = 13 AndAlso Asc(Testo.Substring(i + 1, 1).ToString()) = 10 Then
                    ' Skips the line feed as well; conta flags a forced line break for the steps
                    ' below.
                    i += 1
                    conta = 1
                    Exit Do
                End If

                'Altrimenti legge carattere per carattere
                If i + 1 > Testo.Length - 1 Then
                    ' Last character of the text: it is added and the word ends with no trailing
                    ' space.
                    Carattere = Testo.Substring(i, 1)
                    Parola += Carattere
                    Exit Do
                End If
                Carattere = Testo.Substring(i, 1)
                Parola += Carattere
                ' A word longer than the width stops here so it can be split across rows below.
                If Parola.Length > ConteggioCaratteri Then Exit Do
                i += 1
            Loop


            'Se trova un A capo nel testo oppure il testo stesso riga è troppo lungo 
            If conta = 1 Then
                ' After a line break the word joins Riga directly, with no trailing space, because
                ' the row is emitted right away.
                Riga += Parola
            Else
                ' Trial line: the current line plus the word and a separating space. Its length
                ' decides whether the word still fits.
                RowStringa = Riga + Parola + " "
            End If


            If conta = 0 AndAlso i + 1 > Testo.Length - 1 Then
                ' At the end of the text the trial is accepted as the final line, without its
                ' trailing space.
                Riga = RowStringa.TrimEnd(" ")
            End If

            'Dividere la parola tra due righe
            If Parola.Length > ConteggioCaratteri Then
                ' Fills what is left of the current line with the start of the long word. For
                ' example, with Riga at 20 characters the first 90 characters of the word go on
                ' this row and the rest carries on.
                ConteggioCaratteriSplit = ConteggioCaratteri - Riga.Length
                Riga += Parola.Substring(0, ConteggioCaratteriSplit)

                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = Riga
                Parola = Parola.Substring(0 + ConteggioCaratteriSplit, Parola.Length - ConteggioCaratteriSplit)

                RowStringa = Parola
            End If

            'Se è troppo lunga o trova un a capo manda a capo
            If RowStringa.Length > ConteggioCaratteri Or conta = 1 Or i + 1 > Testo.Length - 1 Then
                ' Example: Riga holding 105 characters plus a 6-letter word and its space gives a
                ' 112-character trial, so Riga is written as it stood and the word begins the next
                ' line.
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = Riga

                If conta = 0 Then
                    ' The word that did not fit opens the next line.
                    Riga = Parola + " "
                    RowStringa = Riga
                Else
                    ' After a line break the next line starts empty and the flag is cleared.
                    Riga = ""
                    RowStringa = Riga
                    conta = 0
                End If

                Parola = ""
            Else
                'Altrimenti continua con la riga successiva
                Riga = RowStringa
                ' The word fitted, so Riga has taken the trial line and Parola is cleared for the
                ' next word.
                Parola = ""
            End If
        Next

    End Sub


    ''' <summary>
    ''' Takes the customer ID from zSchedaCliente.TextBox35; assigning that text to the Integer
    ''' IDCliente throws if it is not numeric.
    ''' </summary>
    Private Sub zLettere_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = zSchedaCliente.TextBox35.Text
        IDCliente = TextBox1.Text
    End Sub

#Region "Stampa"

    ''' <summary>
    ''' Resets the paging counters, computes the page total and shows a modal preview of
    ''' PrintDocument1. Principale.TextBox8 is used as the printer name when it is not empty.
    ''' </summary>
    Private Sub antemprimastampa()
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0
        NumPagParziale = 1
        ' An empty grid still yields one page, so the header and recipient print on their own.
        If DataGridView3.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView3.Rows.Count
            ' Rounds the page count up. 57 rows give 57/28 = 2.036, minus 0.01 plus 1 = 3.026,
            ' truncated to 3; 56 rows give 2.99, truncated to 2.
            NumPagine = Int(1 + (((NumeroRighe / RigheAssegnatePerPagina) - 0.01)))
        End If

        ' A new dialog is created each time and disposed after it closes.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one page per call. RIGHEfatte = 0 marks the first page, which gets the header. The
    ''' page's row range then comes from the shared counters, and HasMorePages tells the printing
    ''' system whether to call again.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Errors while opening the connection or creating fonts are ignored. From the next On
        ' Error onward, any error jumps to errore, which logs it.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim PaginaCorrente As Integer = 0
        Dim drDati As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim ARTfont = New Font("Arial", 8)
        Dim normalfont = New Font("Arial", 10)
        Dim boldfont = New Font("Arial", 11, FontStyle.Bold)
        Dim titlefont = New Font("Arial", 10, FontStyle.Bold)
        Dim titlefontM = New Font("Arial", 16, FontStyle.Bold)
        Dim intestazione = New Font("Arial", 7, FontStyle.Bold)
        On Error GoTo errore
        If RIGHEfatte = 0 Then
            ' With CheckBox1 ticked, the company header comes from the first DatiFatture row:
            ' column 10 is a logo path and columns 1 to 9 are the text lines.
            If CheckBox1.Checked = True Then
                Dim sqlDati As String
                sqlDati = "Select * FROM DatiFatture"
                Dim cmdDati As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlDati, objConnection)
                drDati = cmdDati.ExecuteReader()
                drDati.Read()
                Dim LogoAzienda As String = CStr(drDati(10))

                ' With an existing logo file, the image takes the top block and the text lines go
                ' beneath it in small type, 10 units apart. Otherwise the lines fill the top block
                ' in bold, 25 units apart.
                If File.Exists(LogoAzienda) Then
                    Dim Logo As Image = Image.FromFile(LogoAzienda)
                    e.Graphics.DrawImage(Logo, 90, 50, 200, 100)
                    Logo.Dispose()

                    Dim Stringa = ""
                    Stringa = drDati(1).ToString()

                    e.Graphics.DrawString(Stringa, intestazione, Brushes.Black, 90, 151)

                    Stringa = drDati(2).ToString() & "   N° " & drDati(3).ToString()

                    e.Graphics.DrawString(Stringa, intestazione, Brushes.Black, 90, 161)

                    Stringa = "CAP " & drDati(4).ToString() & " - " & drDati(5).ToString() & " - " & drDati(6).ToString()

                    e.Graphics.DrawString(Stringa, intestazione, Brushes.Black, 90, 171)

                    Stringa = "Piva " & drDati(7).ToString() & " - CF " & drDati(8).ToString()

                    e.Graphics.DrawString(Stringa, intestazione, Brushes.Black, 90, 181)

                    Stringa = drDati(9).ToString()
                    e.Graphics.DrawString(Stringa, intestazione, Brushes.Black, 90, 191)

                Else
                    Dim Stringa = ""
                    Stringa = drDati(1).ToString()

                    e.Graphics.DrawString(Stringa, boldfont, Brushes.Black, 90, 50)

                    Stringa = drDati(2).ToString() & "   N° " & drDati(3).ToString()

                    e.Graphics.DrawString(Stringa, boldfont, Brushes.Black, 90, 75)

                    Stringa = "CAP " & drDati(4).ToString() & " - " & drDati(5).ToString() & " - " & drDati(6).ToString()

                    e.Graphics.DrawString(Stringa, boldfont, Brushes.Black, 90, 100)

                    Stringa = "Piva " & drDati(7).ToString() & " - CF " & drDati(8).ToString()

                    e.Graphics.DrawString(Stringa, boldfont, Brushes.Black, 90, 125)

                    Stringa = drDati(9).ToString()
                    e.Graphics.DrawString(Stringa, boldfont, Brushes.Black, 90, 150)
                End If

                drDati.Close()
            End If

            ' The recipient block comes from the first three lines of TextBox4, as filled by
            ' RiempiDestinatario; the subject line follows lower down.
            Dim Stringa1 = TextBox4.Lines(0)
            e.Graphics.DrawString(Stringa1, normalfont, Brushes.Black, 420, 240)
            Stringa1 = TextBox4.Lines(1)
            e.Graphics.DrawString(Stringa1, normalfont, Brushes.Black, 420, 260)
            Stringa1 = TextBox4.Lines(2)
            e.Graphics.DrawString(Stringa1, normalfont, Brushes.Black, 420, 280)
            Stringa1 = "Oggetto : " & TextBox2.Text
            e.Graphics.DrawString(Stringa1, titlefont, Brushes.Black, 80, 370)
            Stringa1 = TextBox1.Text

        End If

        ' The last page takes every remaining row; earlier pages take the next 28. With 57 rows,
        ' the pages cover rows 0–27, 28–55 and 56.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If


        For i As Integer = STARTC To ENDC - 1

            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                Dim Piu As Integer = 0
                If NumPagParziale = 1 Then
                    Piu = 350
                Else
                    Piu = 0
                End If
                ' Vertical position: each page's first row sits at 80, pushed down 350 on page one
                ' to clear the header and subject. For example, page 2, row 30 gives 80 + 750 −
                ' 700 = 130.
                e.Graphics.DrawString(DataGridView3.Rows(i).Cells(1).Value, normalfont, Brushes.Black, 80, 80 + Piu + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                RIGHEfatte = RIGHEfatte + 1
            End If

        Next
        ' After the last page every counter is reset, so a further pass over the document, such as
        ' printing from the preview, starts again from the first row.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView3.Rows.Count
            NumPagine = Int(1 + (((NumeroRighe / RigheAssegnatePerPagina) - 0.01)))
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ARTfont.Dispose() : normalfont.Dispose() : boldfont.Dispose() : titlefont.Dispose() : titlefontM.Dispose() : intestazione.Dispose()


' Also reached on normal completion, where Err.Number is 0 and nothing happens.
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the application folder with the time, error number
            ' and description.
            File.AppendAllText(percorso, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If drDati IsNot Nothing Then drDati.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ARTfont.Dispose() : normalfont.Dispose() : boldfont.Dispose() : titlefont.Dispose() : titlefontM.Dispose() : intestazione.Dispose()
            Exit Sub
        End If

    End Sub

#End Region
    ''' <summary>
    ''' controlloDS may close the form; the IsDisposed check stops RiempiDestinatario from running
    ''' on it.
    ''' </summary>
    Private Sub zLettere_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call controlloDS()
        If Not Me.IsDisposed Then Call RiempiDestinatario()

    End Sub

    ''' <summary>
    ''' Fills TextBox4 with the three-line recipient address for IDCliente. It first counts matching
    ''' Anagrafica rows, so a deleted customer is reported instead of read.
    ''' </summary>
    Private Sub RiempiDestinatario()
        Dim Conta As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQLdest As Object = "Select count(*) FROM Anagrafica Where ID=" & IDCliente
        Dim cmdD As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(SQLdest, (objConnection))
        Dim drD As MySql.Data.MySqlClient.MySqlDataReader = cmdD.ExecuteReader()
        drD.Read()
        Conta = drD(0)
        drD.Close()
        If Conta > 0 Then

            SQLdest = "Select RagioneSociale,Cognome,Nome,DomVia,DomN,DomCAP,DomCitta,DomProvincia FROM Anagrafica Where ID=" & IDCliente
            Dim cmdD1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(SQLdest, (objConnection))
            Dim drD1 As MySql.Data.MySqlClient.MySqlDataReader = cmdD1.ExecuteReader()
            drD1.Read()

            ' A non-blank RagioneSociale is printed before surname and name; otherwise the first
            ' line is surname and name only.
            If drD1(0).ToString().TrimEnd(" ") <> "" Then
                TextBox4.Text = drD1(0).ToString() & " " & drD1(1).ToString() & " " & drD1(2).ToString() & vbNewLine
                TextBox4.Text &= "Via " & drD1(3).ToString() & " N°" & drD1(4).ToString() & " CAP " & drD1(5).ToString() & vbNewLine
                TextBox4.Text &= drD1(6).ToString() & " (" & drD1(7).ToString() & ")"
            Else
                TextBox4.Text = drD1(1).ToString() & " " & drD1(2).ToString() & vbNewLine
                TextBox4.Text &= "Via " & drD1(3).ToString() & " N°" & drD1(4).ToString() & " CAP " & drD1(5).ToString() & vbNewLine
                TextBox4.Text &= drD1(6).ToString() & " (" & drD1(7).ToString() & ")"
            End If
        Else
            MsgBox("I dati del cliente sono stati rimossi dal Database!!!", MsgBoxStyle.Critical)
            ' Placeholder text, so TextBox4 is not left empty for the print step that reads its
            ' lines.
            TextBox4.Text = " " & vbCr & " " & vbCr & " " & vbCr
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Checks that DatiFatture holds at least one row, which the letter header needs. If it holds
    ''' none, the form closes, first opening DatiFatt as an MDI child of Principale when the user
    ''' answers Yes.
    ''' </summary>
    Private Sub controlloDS()
        On Error GoTo errore
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection
        Dim sqlControlloDS As Object = "SELECT count(*) FROM DatiFatture"
        Dim cmdCDS As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlControlloDS, (objConnection))
        Dim drCDS As MySql.Data.MySqlClient.MySqlDataReader = cmdCDS.ExecuteReader()
        drCDS.Read()
        Dim TestControlloDS As Object = drCDS(0)
        drCDS.Close()

        If TestControlloDS = 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCr & _
                         "Prima di poter stampare una lettera è necessario" & vbCr & _
                         "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & _
                         "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' As in PrintPage, this label is also reached without an error and then does nothing.
errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub


End Class
