' Lays out and prints a letter to the client whose ID comes from the client card form. On Shown,
' controlloDS makes sure a company record exists in DatiFatture, closing the form otherwise, and
' RiempiDestinatario fills the three-line recipient address. Button1 word-wraps the body text into
' DataGridView3 rows and opens a print preview, whose PrintPage handler draws the header and
' recipient on the first page and then up to 28 grid rows per page. The paging fields are shared:
' antemprimastampa sets them up, and PrintPage advances them and finally resets them.
Imports System.Data.OleDb
Imports System.IO.File
Public Class Lettere

    ''' <summary>
    ''' The database path is read from the main form once, when this form is constructed, so a later
    ''' change there does not affect an open letter form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Dim NumeroRighe As Integer
    ''' <summary>
    ''' Paging state shared by antemprimastampa and PrintPage: NumPagParziale is the 1-based page
    ''' being drawn, rows STARTC to ENDC-1 belong to it, and RIGHEfatte counts rows drawn so far and
    ''' is 0 only before the first page's header.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim NumPagine As Integer
    Dim RIGHEfatte As Integer = 0
    Dim RigaI As Integer = 0
    Dim Immediata As Integer = 0
    ''' <summary>
    ''' Body rows per page, also used for the page count and for the vertical offset of rows on
    ''' later pages.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer = 28
    Dim IDCliente As Integer

    ''' <summary>
    ''' The grid must be rebuilt before the preview because antemprimastampa derives the page count
    ''' from its row count.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PreparaRighe()
        antemprimastampa()
    End Sub
    ''' <summary>
    ''' Word-wraps TextBox3 into DataGridView3, one row per printed line of at most x (110)
    ''' characters, with the row index in cell 0 and the text in cell 1. Each pass gathers one run
    ''' of non-space characters in StrDaScrivere and stops at a space, a CR LF, the last character,
    ''' or once the run exceeds x. The code after ANCORA then either appends the run to the current
    ''' line RigaDaScivere or emits that line and starts a new one.
    ''' </summary>
    Private Sub PreparaRighe()
        Dim CC1 As Integer
        Dim FimePag As Integer
        Dim x As Integer
        Dim STR1 As String
        Dim stringa As String
        Dim StrDaScrivere As String
        Dim RigaDaScivere As String
        Dim N As String = ""
        stringa = ""
        STR1 = ""
        StrDaScrivere = ""
        RigaDaScivere = ""
        x = 110
        FimePag = 0
        CC1 = 0

        DataGridView3.Rows.Clear()
        stringa = TextBox3.Text
        For CC1 = 0 To stringa.Length - 1
RIPETI:
            ' Inner loop via RIPETI: each non-space character is appended and CC1 advanced without
            ' going through Next; a space falls straight to ANCORA with the word gathered so far,
            ' and Next then steps past that space.
            If stringa.Substring(CC1, 1) <> " " Then
                ' A CR LF pair ends the paragraph: CC1 moves onto the LF so Next skips it, and
                ' FimePag forces the current line to be emitted even if it is short.
                If Asc(stringa.Substring(CC1, 1).ToString) = 13 AndAlso Asc(stringa.Substring(CC1 + 1, 1).ToString) = 10 Then
                    CC1 = CC1 + 1
                    FimePag = 1

                    GoTo ANCORA
                End If
                If CC1 + 1 > stringa.Length - 1 Then
                    N = stringa.Substring(CC1, 1)
                    StrDaScrivere = StrDaScrivere & N
                    GoTo ANCORA
                End If
                N = stringa.Substring(CC1, 1)
                StrDaScrivere = StrDaScrivere & N
                ' A word longer than 110 characters is cut off here and split below.
                If StrDaScrivere.Length > x Then GoTo ANCORA
                CC1 = CC1 + 1
                GoTo RIPETI
            End If
ANCORA:
            ' STR1 is the candidate line with the word and one space added; each extra space in
            ' the input yields an empty word and so one more space.
            If FimePag = 1 Then
                RigaDaScivere = RigaDaScivere & StrDaScrivere
            Else
                STR1 = RigaDaScivere & StrDaScrivere + " "
            End If

            ' On the last character the candidate is accepted with its trailing space trimmed, and
            ' the emit below writes it.
            If FimePag = 0 AndAlso CC1 + 1 > stringa.Length - 1 Then
                RigaDaScivere = STR1.TrimEnd(" ")
            End If

            ' An over-long word fills the current line up to exactly x characters, that line is
            ' emitted, and the rest of the word starts the next candidate. Example: a 30-character
            ' line and a 111-character run give ZZ = 80, so 80 characters complete the row and 31
            ' carry over.
            If StrDaScrivere.Length > x Then
                Dim ZZ As Integer
                ZZ = x - RigaDaScivere.Length

                RigaDaScivere = RigaDaScivere & StrDaScrivere.Substring(0, ZZ)
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = RigaDaScivere

                StrDaScrivere = StrDaScrivere.Substring(0 + ZZ, StrDaScrivere.Length - ZZ)
                STR1 = StrDaScrivere
            End If
            ' Emit at a paragraph break, at the end of the text, or when the candidate would
            ' exceed x. Example: a 100-character line (trailing space included) plus a
            ' 12-character word gives STR1 of 113, so the 100-character line is written and the
            ' word plus a space starts the next line; after a break the new line starts empty.
            If STR1.Length > x Or FimePag = 1 Or CC1 + 1 > stringa.Length - 1 Then
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = RigaDaScivere

                If FimePag = 0 Then
                    RigaDaScivere = StrDaScrivere + " "
                    STR1 = RigaDaScivere
                Else
                    RigaDaScivere = ""
                    STR1 = RigaDaScivere
                    FimePag = 0
                End If

                StrDaScrivere = ""

            Else
                ' Otherwise the candidate becomes the current line and the next word is gathered.
                RigaDaScivere = STR1
                StrDaScrivere = ""
            End If

        Next

    End Sub

    Private Sub Lettere_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CInt needs a numeric client ID in the client card form; a non-numeric value raises an
        ' exception while loading.
        TextBox1.Text = SchedaCliente.TextBox35.Text
        IDCliente = CInt(TextBox1.Text)
    End Sub

    ''' <summary>
    ''' Resets the paging state so each preview starts at page 1, then computes the page count.
    ''' Int(1 + rows/28 - 0.01) rounds up: 28 rows give 1.99, so 1 page; 29 rows give 2.02, so 2
    ''' pages. An empty grid still yields one page carrying the header.
    ''' </summary>
    Private Sub antemprimastampa()
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0
        NumPagParziale = 1
        If DataGridView3.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView3.Rows.Count
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
        End If
        ' A fresh dialog is created for each preview and disposed after ShowDialog returns; the
        ' printer named in the main form is used when one is set.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Opening the connection and creating the fonts run under Resume Next; from the next On
        ' Error on, any failure jumps to ERRORE.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim CC1, FimePag As Integer
        Dim F6, F8, F10, F12, F14, F7B As Font
        Dim MyReaderDFatte As OleDbDataReader = Nothing
        Dim Y As Integer
        Dim Stringa As String = ""
        Dim N As Integer = 0

        F6 = New Font("Arial", 8)
        F8 = New Font("Arial", 10)
        F10 = New Font("Arial", 11, FontStyle.Bold)
        F12 = New Font("Arial", 10, FontStyle.Bold)
        F14 = New Font("Arial", 16, FontStyle.Bold)
        F7B = New Font("Arial", 7, FontStyle.Bold)

        On Error GoTo ERRORE
        ' Header and recipient are drawn only on the first page, the only time RIGHEfatte is still
        ' 0. The company block comes from the first DatiFatture row: when column 10 names an
        ' existing image file the logo is drawn with the details in small type below it, otherwise
        ' the details are drawn alone in larger type.
        If RIGHEfatte = 0 Then
            If CheckBox1.Checked = True Then
                Dim cmddFAtte As OleDbCommand
                cmddFAtte = New OleDbCommand("Select * FROM DatiFatture", objConnection)
                MyReaderDFatte = cmddFAtte.ExecuteReader
                MyReaderDFatte.Read()
                Dim PhotoRec As String
                PhotoRec = MyReaderDFatte.Item(10)
                If System.IO.File.Exists(PhotoRec) Then
                    Dim Logo As System.Drawing.Image = System.Drawing.Image.FromFile(PhotoRec)
                    e.Graphics.DrawImage(Logo, 90, 50, 200, 100)
                    Logo.Dispose()
                    Stringa = MyReaderDFatte.Item(1).ToString
                    e.Graphics.DrawString(Stringa, F7B, Brushes.Black, 90, 151)
                    Stringa = MyReaderDFatte.Item(2).ToString & "   N° " & MyReaderDFatte.Item(3).ToString
                    e.Graphics.DrawString(Stringa, F7B, Brushes.Black, 90, 161)
                    Stringa = "CAP " & MyReaderDFatte.Item(4).ToString & " - " & MyReaderDFatte.Item(5).ToString & " - " & MyReaderDFatte.Item(6).ToString
                    e.Graphics.DrawString(Stringa, F7B, Brushes.Black, 90, 171)
                    Stringa = "Piva " & MyReaderDFatte.Item(7).ToString & " - CF " & MyReaderDFatte.Item(8).ToString
                    e.Graphics.DrawString(Stringa, F7B, Brushes.Black, 90, 181)
                    Stringa = MyReaderDFatte.Item(9).ToString
                    e.Graphics.DrawString(Stringa, F7B, Brushes.Black, 90, 191)
                Else
                    Stringa = MyReaderDFatte.Item(1).ToString
                    e.Graphics.DrawString(Stringa, F10, Brushes.Black, 90, 50)
                    Stringa = MyReaderDFatte.Item(2).ToString & "   N° " & MyReaderDFatte.Item(3).ToString
                    e.Graphics.DrawString(Stringa, F10, Brushes.Black, 90, 75)
                    Stringa = "CAP " & MyReaderDFatte.Item(4).ToString & " - " & MyReaderDFatte.Item(5).ToString & " - " & MyReaderDFatte.Item(6).ToString
                    e.Graphics.DrawString(Stringa, F10, Brushes.Black, 90, 100)
                    Stringa = "Piva " & MyReaderDFatte.Item(7).ToString & " - CF " & MyReaderDFatte.Item(8).ToString
                    e.Graphics.DrawString(Stringa, F10, Brushes.Black, 90, 125)
                    Stringa = MyReaderDFatte.Item(9).ToString
                    e.Graphics.DrawString(Stringa, F10, Brushes.Black, 90, 150)
                End If

                MyReaderDFatte.Close()
            End If
            ' The recipient needs three lines in TextBox4, as RiempiDestinatario writes them;
            ' fewer lines raise an error that is handled at ERRORE.
            Stringa = TextBox4.Lines(0)
            e.Graphics.DrawString(Stringa, F8, Brushes.Black, 420, 240)
            Stringa = TextBox4.Lines(1)
            e.Graphics.DrawString(Stringa, F8, Brushes.Black, 420, 260)
            Stringa = TextBox4.Lines(2)
            e.Graphics.DrawString(Stringa, F8, Brushes.Black, 420, 280)
            Stringa = "Oggetto : " & TextBox2.Text
            e.Graphics.DrawString(Stringa, F12, Brushes.Black, 80, 370)

            Stringa = TextBox1.Text

        End If
        ' The last page takes all remaining rows, every other page 28 more. Example with 40 rows:
        ' page 1 draws rows 0 to 27, page 2 rows 28 to 39.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        FimePag = 0
        Dim FIPAGE As Integer
        For CC1 = STARTC To ENDC - 1
            FIPAGE = 0
            ' Once all NumeroRighe rows have been drawn, any further rows in the range are
            ' skipped.
            If RIGHEfatte - 1 >= NumeroRighe - 1 Then GoTo STOP1
            ' Row y position: page 1 starts at 430, below the subject line at 370; on later pages
            ' the page offset cancels the row index, so row 28 on page 2 lands at 80 + 700 - 700 =
            ' 80.
            If NumPagParziale = 1 Then
                FIPAGE = 350
            Else
                FIPAGE = 0
            End If
            If FimePag = 0 Then
                e.Graphics.DrawString(DataGridView3.Rows(CC1).Cells(1).Value, F8, Brushes.Black, 80, 80 + FIPAGE + (CC1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                RIGHEfatte = RIGHEfatte + 1
            End If
STOP1:
        Next


        ' After the last page the state is reset as antemprimastampa does, so printing again from
        ' the preview starts over at page 1 with the header.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView3.Rows.Count
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
       
        F6.Dispose() : F8.Dispose() : F10.Dispose() : F12.Dispose() : F14.Dispose() : F7B.Dispose()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

' WriteAllText replaces the content of Error.log with this single entry, and the reader,
' connection and fonts are then released.
ERRORE:
        MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Name.ToString & vbCr & "Contattare il Fornitore del Software per segnalare l'errore.")
        WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl.ToString & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        If MyReaderDFatte IsNot Nothing Then MyReaderDFatte.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        F6.Dispose() : F8.Dispose() : F10.Dispose() : F12.Dispose() : F14.Dispose() : F7B.Dispose()
    End Sub

    ''' <summary>
    ''' controlloDS may close the form when there is no company data; the IsDisposed check keeps
    ''' RiempiDestinatario from running on a closed form.
    ''' </summary>
    Private Sub Lettere_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
        If Not Me.IsDisposed Then RiempiDestinatario()
    End Sub

    ''' <summary>
    ''' Fills TextBox4 with the three-line recipient address of IDCliente from Anagrafica. A count
    ''' query runs first so that a removed client is reported instead of read, and since IDCliente
    ''' is an Integer the concatenated SQL only ever holds a number.
    ''' </summary>
    Private Sub RiempiDestinatario()
        Dim VRecord As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CMDStringa
        Dim MyCommand1 As OleDbCommand
        Dim MyReader1 As OleDbDataReader
        CMDStringa = "Select count(*) FROM Anagrafica Where ID=" & IDCliente
        MyCommand1 = New OleDbCommand(CMDStringa, objConnection)
        MyReader1 = MyCommand1.ExecuteReader()
        MyReader1.Read()
        VRecord = MyReader1.Item(0)
        MyReader1.Close()
        If VRecord > 0 Then
            CMDStringa = "Select RagioneSociale,Cognome,Nome,DomVia,DomN,DomCAP,DomCitta,DomProvincia FROM Anagrafica Where ID=" & IDCliente
            Dim MyCommand As New OleDbCommand(CMDStringa, Me.objConnection)
            Dim MyReader As OleDbDataReader
            MyReader = MyCommand.ExecuteReader()
            MyReader.Read()
            ' When RagioneSociale is non-blank it leads the first line before surname and name;
            ' otherwise that line holds only surname and name.
            If MyReader.Item(0).ToString.TrimEnd(" ") <> "" Then
                TextBox4.Text = MyReader.Item(0).ToString & " " & MyReader.Item(1).ToString & " " & MyReader.Item(2).ToString & vbCrLf
                TextBox4.Text += "Via " & MyReader.Item(3).ToString & " N°" & MyReader.Item(4).ToString & " CAP " & MyReader.Item(5).ToString & vbCrLf
                TextBox4.Text += MyReader.Item(6).ToString & " (" & MyReader.Item(7).ToString & ")"
            Else
                TextBox4.Text = MyReader.Item(1).ToString & " " & MyReader.Item(2).ToString & vbCrLf
                TextBox4.Text += "Via " & MyReader.Item(3).ToString & " N°" & MyReader.Item(4).ToString & " CAP " & MyReader.Item(5).ToString & vbCrLf
                TextBox4.Text += MyReader.Item(6).ToString & " (" & MyReader.Item(7).ToString & ")"
            End If
        Else
            MsgBox("I dati del cliente sono stati rimossi dal Database!!!", MsgBoxStyle.Critical)
            ' Placeholder lines of spaces stand in for the address of a removed client.
            TextBox4.Text = " " & vbCr & " " & vbCr & " " & vbCr
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub


    End Sub
    ''' <summary>
    ''' Checks that DatiFatture holds at least one row, since the printed header reads its first
    ''' row. With none, the user may open the DatiFatt form as an MDI child of the main form, and
    ''' this form is closed either way.
    ''' </summary>
    Private Sub controlloDS()
        On Error GoTo RUBLJK
        Dim COMMAND1 As New OleDbCommand
        Dim MyCommand1 As OleDbCommand
        Dim MyReader1 As OleDbDataReader
        Dim CMDStringa
        Dim VRecord
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        COMMAND1.Connection = objConnection
        CMDStringa = "SELECT count(*) FROM DatiFatture"
        MyCommand1 = New OleDbCommand(CMDStringa, objConnection)
        MyReader1 = MyCommand1.ExecuteReader()
        MyReader1.Read()
        VRecord = MyReader1.Item(0)
        MyReader1.Close()
        If VRecord = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter stampare una lettera è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Errors are shown to the user and written to Error.log, replacing its earlier content.
RUBLJK:
        MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Name.ToString & vbCr & "Contattare il Fornitore del Software per segnalare l'errore.")
        WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl.ToString & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
End Class
