' Prints one page of six L.A.C. trials, chooses which page of trials the form shows, and deletes
' trials. Trials are stored in six tables, ProvaLAC1 to ProvaLAC6, one table per slot. Each row is
' keyed by Cliente and Pagina, which the class holds in IDCliente and Pagina. Changing the page
' selector sets Pagina and reloads all six slots. The six delete buttons pass their slot number to
' EliminaProvaLac, which either blanks that slot or moves each later slot up one table, then
' reloads the page and, when the main window shows the online network as on, sends the client to
' the online sync.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing

Partial Public Class ProveLAC
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws a single page: the practice header from DatiFatture, the client block while
    ''' SchedaCliente is open, then six trial blocks whose values come straight from the form's text
    ''' boxes, not from the database. HasMorePages is never set, so each print job ends after this
    ''' page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim Comando210 As New OleDbCommand
        Dim Riga As String = ""
        Dim cmd4 As OleDbCommand
        Dim Reader4 As OleDbDataReader
        Dim font11 As New Font("Arial", 8)
        Dim font12 As New Font("Arial", 9)
        Dim font13 As New Font("Arial", 9, FontStyle.Bold)
        Dim Fontcaratteri As New Font("Arial", 10)
        Dim SQLSTR As String
        Dim Logo As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Comando210.Connection = objConnection

        'STAMPO RIGA PER RIGA


        'intestazione


        'intestazione cliente
        Dim Stringa As String

        Stringa = ""

        'PERCORSO LOGO ED INTESTAZIONE OTTICA DA DB
        SQLSTR = "Select * FROM DatiFatture"
        cmd4 = New OleDbCommand(SQLSTR, objConnection)
        Reader4 = cmd4.ExecuteReader

        'PERCORSO LOGO ED INTESTAZIONE OTTICA DA DB
        Reader4.Read()
        ' Only the first row of DatiFatture is read; column 10 holds the logo file path and
        ' columns 1 to 9 feed the header lines below.
        Logo = Reader4.Item(10)

        'VERIFICA SE PERCORSO IMMAGINE è PRENSENTE ED IN CASO STAMPA IMMAGINE LOGO.
        If System.IO.File.Exists(Logo) Then
            ' A logo fills a 200 by 100 box from x 60 to 260, so the header text moves to x 270;
            ' without a logo file the same lines start at x 60.
            e.Graphics.DrawImage(Image.FromFile(Logo), 60, 20, 200, 100)
            Stringa = Reader4.Item(1).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 270, 20)

            Stringa = Reader4.Item(2).ToString & "   N° " & Reader4.Item(3).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 270, 40)

            Stringa = "CAP " & Reader4.Item(4).ToString & " - " & Reader4.Item(5).ToString & " - " & Reader4.Item(6).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 270, 60)

            Stringa = "Piva " & Reader4.Item(7).ToString & " - CF " & Reader4.Item(8).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 270, 80)

            ' The Reg. Sanità line is printed only when column 9 is non-empty, so a blank value
            ' leaves y 100 free.
            If Reader4.Item(9).ToString <> "" Then
                Stringa = "Reg. Sanità N° " & Reader4.Item(9).ToString
                e.Graphics.DrawString(Stringa, font12, Brushes.Black, 270, 100)
            End If
        Else
            Stringa = Reader4.Item(1).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 60, 20)

            Stringa = Reader4.Item(2).ToString & "   N° " & Reader4.Item(3).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 60, 40)

            Stringa = "CAP " & Reader4.Item(4).ToString & " - " & Reader4.Item(5).ToString & " - " & Reader4.Item(6).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 60, 60)

            Stringa = "Piva " & Reader4.Item(7).ToString & " - CF " & Reader4.Item(8).ToString
            e.Graphics.DrawString(Stringa, font12, Brushes.Black, 60, 80)

            If Reader4.Item(9).ToString <> "" Then
                Stringa = "Reg. Sanità N° " & Reader4.Item(9).ToString
                e.Graphics.DrawString(Stringa, font12, Brushes.Black, 60, 100)
            End If
        End If
        ' Every later value on the page comes from form controls, so the header reader is no
        ' longer needed.
        Reader4.Close()

        ' Client name, address, the TextBox3 line and C.F. go in a right-hand column at x 750 only
        ' while SchedaCliente is visible; otherwise that area stays empty.
        If SchedaCliente.Visible = True Then

            e.Graphics.DrawString(SchedaCliente.TextBox2.Text & " " & SchedaCliente.TextBox1.Text, Fontcaratteri, Brushes.Black, 750, 20)
            e.Graphics.DrawString("Via" & SchedaCliente.TextBox51.Text & " N° " & SchedaCliente.TextBox54.Text, Fontcaratteri, Brushes.Black, 750, 40)
            e.Graphics.DrawString(SchedaCliente.TextBox3.Text, Fontcaratteri, Brushes.Black, 750, 60)
            e.Graphics.DrawString("C.F." & SchedaCliente.TextBox7.Text, Fontcaratteri, Brushes.Black, 750, 80)
        End If

        ''STAMPO RIGHE MESSAGGIO
        e.Graphics.DrawString("PROVA L.A.C. 01  Pag. " & Pagina & "   Data: " & (DateTimePicker2.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 100)
        e.Graphics.DrawString("DX : Produttore:" & TextBox72.Text & "; L.A.C.:" & TextBox71.Text & "; Sfera:" & TextBox69.Text & "; Cilindro:" & TextBox68.Text & "; Asse:" & TextBox67.Text & "; ADD:" & TextBox91.Text & "; R.Base:" & TextBox64.Text & "; Diametro:" & TextBox63.Text & "; Materiale:" & TextBox85.Text, Fontcaratteri, Brushes.Black, 50, 120)
        e.Graphics.DrawString("SX : Produttore:" & TextBox61.Text & "; L.A.C.:" & TextBox60.Text & "; Sfera:" & TextBox58.Text & "; Cilindro:" & TextBox57.Text & "; Asse:" & TextBox56.Text & "; ADD:" & TextBox92.Text & "; R.Base:" & TextBox53.Text & "; Diametro:" & TextBox52.Text & "; Materiale:" & TextBox86.Text, Fontcaratteri, Brushes.Black, 50, 140)
        e.Graphics.DrawString("Note :" & TextBox73.Text, Fontcaratteri, Brushes.Black, 50, 160)

        ' The date is the picker's date turned into text and cut to its first ten characters,
        ' which keeps only the date part when the culture writes dates in a ten-character form
        ' such as dd/MM/yyyy.
        e.Graphics.DrawString("PROVA L.A.C. 02  Pag. " & Pagina & "   Data: " & (DateTimePicker1.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 220)
        ' Text boxes are not numbered in slot or field order, so these concatenations are the only
        ' mapping from box to printed field; keep them in step with the loaders when changing the
        ' form.
        e.Graphics.DrawString("DX : Produttore:" & TextBox3.Text & "; L.A.C.:" & TextBox4.Text & "; Sfera:" & TextBox5.Text & "; Cilindro:" & TextBox7.Text & "; Asse:" & TextBox9.Text & "; ADD:" & TextBox2.Text & "; R.Base:" & TextBox12.Text & "; Diametro:" & TextBox13.Text & "; Materiale:" & TextBox11.Text, Fontcaratteri, Brushes.Black, 50, 240)
        e.Graphics.DrawString("SX : Produttore:" & TextBox14.Text & "; L.A.C.:" & TextBox15.Text & "; Sfera:" & TextBox16.Text & "; Cilindro:" & TextBox17.Text & "; Asse:" & TextBox18.Text & "; ADD:" & TextBox1.Text & "; R.Base:" & TextBox19.Text & "; Diametro:" & TextBox20.Text & "; Materiale:" & TextBox10.Text, Fontcaratteri, Brushes.Black, 50, 260)
        e.Graphics.DrawString("Note : " & TextBox21.Text, Fontcaratteri, Brushes.Black, 50, 280)

        e.Graphics.DrawString("PROVA L.A.C. 03  Pag. " & Pagina & "   Data: " & (DateTimePicker3.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 340)
        e.Graphics.DrawString("DX : Produttore:" & TextBox24.Text & "; L.A.C.:" & TextBox25.Text & "; Sfera:" & TextBox26.Text & "; Cilindro:" & TextBox28.Text & "; Asse:" & TextBox30.Text & "; ADD:" & TextBox23.Text & "; R.Base:" & TextBox33.Text & "; Diametro:" & TextBox34.Text & "; Materiale:" & TextBox32.Text, Fontcaratteri, Brushes.Black, 50, 360)
        e.Graphics.DrawString("SX : Produttore:" & TextBox35.Text & "; L.A.C.:" & TextBox36.Text & "; Sfera:" & TextBox37.Text & "; Cilindro:" & TextBox38.Text & "; Asse:" & TextBox39.Text & "; ADD:" & TextBox22.Text & "; R.Base:" & TextBox40.Text & "; Diametro:" & TextBox41.Text & "; Materiale:" & TextBox31.Text, Fontcaratteri, Brushes.Black, 50, 380)
        e.Graphics.DrawString("Note : " & TextBox42.Text, Fontcaratteri, Brushes.Black, 50, 400)

        e.Graphics.DrawString("PROVA L.A.C. 04  Pag. " & Pagina & "   Data: " & (DateTimePicker4.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 460)
        e.Graphics.DrawString("DX : Produttore:" & TextBox45.Text & "; L.A.C.:" & TextBox46.Text & "; Sfera:" & TextBox47.Text & "; Cilindro:" & TextBox49.Text & "; Asse:" & TextBox51.Text & "; ADD:" & TextBox44.Text & "; R.Base:" & TextBox59.Text & "; Diametro:" & TextBox62.Text & "; Materiale:" & TextBox55.Text, Fontcaratteri, Brushes.Black, 50, 480)
        e.Graphics.DrawString("SX : Produttore:" & TextBox65.Text & "; L.A.C.:" & TextBox66.Text & "; Sfera:" & TextBox70.Text & "; Cilindro:" & TextBox74.Text & "; Asse:" & TextBox75.Text & "; ADD:" & TextBox43.Text & "; R.Base:" & TextBox76.Text & "; Diametro:" & TextBox77.Text & "; Materiale:" & TextBox54.Text, Fontcaratteri, Brushes.Black, 50, 500)
        e.Graphics.DrawString("Note : " & TextBox78.Text, Fontcaratteri, Brushes.Black, 50, 520)

        e.Graphics.DrawString("PROVA L.A.C. 05  Pag. " & Pagina & "   Data: " & (DateTimePicker5.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 580)
        e.Graphics.DrawString("DX : Produttore:" & TextBox81.Text & "; L.A.C.:" & TextBox82.Text & "; Sfera:" & TextBox83.Text & "; Cilindro:" & TextBox89.Text & "; Asse:" & TextBox93.Text & "; ADD:" & TextBox80.Text & "; R.Base:" & TextBox96.Text & "; Diametro:" & TextBox97.Text & "; Materiale:" & TextBox95.Text, Fontcaratteri, Brushes.Black, 50, 600)
        e.Graphics.DrawString("SX : Produttore:" & TextBox98.Text & "; L.A.C.:" & TextBox99.Text & "; Sfera:" & TextBox100.Text & "; Cilindro:" & TextBox101.Text & "; Asse:" & TextBox102.Text & "; ADD:" & TextBox79.Text & "; R.Base:" & TextBox103.Text & "; Diametro:" & TextBox104.Text & "; Materiale:" & TextBox94.Text, Fontcaratteri, Brushes.Black, 50, 620)
        e.Graphics.DrawString("Note : " & TextBox105.Text, Fontcaratteri, Brushes.Black, 50, 640)

        e.Graphics.DrawString("PROVA L.A.C. 06  Pag. " & Pagina & "   Data: " & (DateTimePicker6.Value.Date).ToString.Substring(0, 10), Fontcaratteri, Brushes.Black, 300, 700)
        e.Graphics.DrawString("DX : Produttore:" & TextBox108.Text & "; L.A.C.:" & TextBox109.Text & "; Sfera:" & TextBox110.Text & "; Cilindro:" & TextBox112.Text & "; Asse:" & TextBox114.Text & "; ADD:" & TextBox107.Text & "; R.Base:" & TextBox117.Text & "; Diametro:" & TextBox118.Text & "; Materiale:" & TextBox116.Text, Fontcaratteri, Brushes.Black, 50, 720)
        e.Graphics.DrawString("SX : Produttore:" & TextBox119.Text & "; L.A.C.:" & TextBox120.Text & "; Sfera:" & TextBox121.Text & "; Cilindro:" & TextBox122.Text & "; Asse:" & TextBox123.Text & "; ADD:" & TextBox106.Text & "; R.Base:" & TextBox124.Text & "; Diametro:" & TextBox125.Text & "; Materiale:" & TextBox115.Text, Fontcaratteri, Brushes.Black, 50, 740)
        e.Graphics.DrawString("Note : " & TextBox126.Text, Fontcaratteri, Brushes.Black, 50, 760)

    End Sub


    ''' <summary>
    ''' Pagina is set first so that later deletes and printed page titles use the newly selected
    ''' page.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Pagina = NumericUpDown1.Value


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        CaricaLACpagina()

    End Sub

    ''' <summary>
    ''' Reloads slots 1 to 6 in order; it runs after a page change and after a delete of slots 1 to
    ''' 5, so the form matches the tables.
    ''' </summary>
    Private Sub CaricaLACpagina()


        CaricaProva1()

        CaricaProva2()

        CaricaProva3()

        CaricaProva4()

        CaricaProva5()

        CaricaProva6()
    End Sub

    ''' <summary>
    ''' Buttons 11 to 16 delete slots 1 to 6 of the current page, one button per slot.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        EliminaProvaLac(1)
    End Sub


    ''' <summary>
    ''' Removes trial slot numero (1 to 6) for client IDCliente on page Pagina. For slots 1 to 5 the
    ''' user chooses between deleting only that row, which leaves a gap, and moving each later slot
    ''' up one table so the trials stay contiguous.
    ''' </summary>
    Private Sub EliminaProvaLac(ByVal numero As Integer)

        Dim Comando95 As OleDbCommand
        Dim Comando12 As OleDbCommand
        Dim Reader12 As OleDbDataReader
        Dim Adee12 As OleDbDataAdapter
        Dim strsql11 As String = ""
        Dim conta12 As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The last slot has nothing after it to move, so it is deleted without asking, and the
        ' method returns at once, without the reload, sync and message that follow the other
        ' branches.
        If numero = 6 Then
            strsql11 = "DELETE * FROM ProvaLAC" & numero & " WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
            Comando95 = New OleDbCommand(strsql11, objConnection)
            Adee12 = Comando95.ExecuteScalar
            Exit Sub

        Else
            ' Answering Yes deletes this trial alone and leaves its slot blank; No moves the later
            ' trials up.
            If MsgBox("Vuoi lasciare la prova in bianco?", MsgBoxStyle.YesNo) <> vbYes Then

                'CONTA NUMERO PAGINE PROVE TUTTE ELIMINATE
                strsql11 = "SELECT MAX(Pagina) FROM ProvaLAC1 WHERE Cliente=" & IDCliente
                Comando12 = New OleDbCommand(strsql11, objConnection)
                Reader12 = Comando12.ExecuteReader
                Reader12.Read()
                conta12 = Reader12.Item(0)
                Reader12.Close()

                ' Move loop, e.g. numero = 2: r = 2 copies ProvaLAC3 into ProvaLAC2, r = 3 copies
                ' 4 into 3, r = 4 copies 5 into 4, r = 5 copies 6 into 5, and the r = 6 pass
                ' empties slot 6. Passes with r below numero only run the slot-6 check, and r = 0
                ' never qualifies because numero is at least 1.
                For r = 0 To 6
                    If r >= numero Then
                        'LEGGO RIGA PROVA SUCCESSIVA
                        Try
                            ' Reads the next slot's row for the same client and page; if there is
                            ' none, Read returns False and the Item call below throws, so control
                            ' goes to the Catch, which deletes slot r instead.
                            strsql11 = "SELECT * FROM ProvaLAC" & r + 1 & " WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
                            Dim COmando11 As New OleDbCommand(strsql11, objConnection)
                            Dim Reader11 As OleDbDataReader = COmando11.ExecuteReader
                            Reader11.Read()

                            'CANCELLA DA LAC DATI
                            strsql11 = "UPDATE ProvaLAC" & r & "  SET Prova=?,"
                            strsql11 = strsql11 & "ProduttoreD=?,ModelloD=?,SperaD=?,CilindroD=?,AsseD=?,RBaseD=?,DiametroD=?,MaterialeD=?,ADDizionaleD=?,"
                            strsql11 = strsql11 & "ProduttoreS=?,ModelloS=?,SperaS=?,CilindroS=?,AsseS=?,RBaseS=?,DiametroS=?,MaterialeS=?,ADDizionaleS=?,NoteN=?"

                            ' The target row is matched on the same client and page; the UPDATE
                            ' only changes an existing row in slot r and inserts none.
                            strsql11 = strsql11 & " WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina

                            Dim com343 As New OleDbCommand(strsql11, objConnection)
                            ' OleDb binds ? placeholders by position, so the twenty values must
                            ' follow the SET order above: item 2 to Prova, items 3 to 11 to the
                            ' fields ending in D, items 12 to 20 to those ending in S, and item 21
                            ' to NoteN. Items 0 and 1 of the source row are not copied.
                            com343.Parameters.AddWithValue("?", Reader11.Item(2))
                            For colonna = 3 To 21
                                com343.Parameters.AddWithValue("?", Reader11.Item(colonna).ToString)
                            Next
                            ' All values are already held in the parameters, so the source reader
                            ' is closed before the UPDATE runs.
                            Reader11.Close()

                            Dim Reader343 As OleDbDataAdapter = com343.ExecuteScalar
                        Catch ex As Exception
                            'CANCELLA DA LAC DATI riempie di spaci vuoti da inserimenti
                            strsql11 = "DELETE * FROM ProvaLAC" & r & " WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina

                            ' Any failure in the copy, including a missing next-slot row, deletes
                            ' the slot-r row, so that slot ends up empty instead of keeping its
                            ' old trial.
                            Dim com343 As New OleDbCommand(strsql11, objConnection)
                            Dim Reader343 As OleDbDataAdapter = com343.ExecuteScalar
                        End Try

                    End If
                    'AGGIORNA LAC 6
                    If r = 6 And numero < 6 Then
                        ' On the last pass slot 6 is deleted outright, because the r = 5 pass
                        ' already copied its contents into slot 5 and nothing follows it.
                        strsql11 = "DELETE * FROM ProvaLAC6 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
                        Comando95 = New OleDbCommand(strsql11, objConnection)
                        Adee12 = Comando95.ExecuteScalar
                    End If


                Next

            Else
                ' Leaving the trial blank removes only this slot's row, with client and page
                ' passed as positional parameters; later slots keep their trials.
                Comando95 = New OleDbCommand("DELETE FROM ProvaLAC" & numero & " WHERE Cliente=? AND Pagina=?", objConnection)
                Comando95.Parameters.AddWithValue("?", IDCliente)
                Comando95.Parameters.AddWithValue("?", Pagina)
                Comando95.ExecuteNonQuery()
            End If

        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Close()
        End If

        ' The page is reloaded before the sync and the confirmation message, so the form already
        ' shows the moved or blanked slots.
        CaricaLACpagina()
        sincronizzaOL()
        MsgBox("Prova Eliminata!", MsgBoxStyle.Information)
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        EliminaProvaLac(2)
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        EliminaProvaLac(3)
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        EliminaProvaLac(4)
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        EliminaProvaLac(5)
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        EliminaProvaLac(6)
    End Sub

    ''' <summary>
    ''' Sends the client whose id is in SchedaCliente.TextBox35 to SincronizzaAOL only when the main
    ''' window's status label reads exactly "Rete On Line ON"; CInt throws if that box does not hold
    ''' a number.
    ''' </summary>
    Private Sub sincronizzaOL()
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(CInt(SchedaCliente.TextBox35.Text))
        End If
    End Sub
End Class
