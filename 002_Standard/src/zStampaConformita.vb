' Prints a two-page form from a preview dialog, or a one-page blank version, by drawing text over
' a full-page background image at fixed coordinates. Button1 picks the path: stampavisitabianca
' previews PrintDocument1, which draws only the background, and stampavisita previews
' PrintDocument2, whose page handler reads several MySQL tables and text boxes on zSchedaCliente.
' The Pagina field is shared across PrintPage calls to stop after the second page. The MySQL
' connection is opened at the start of each page and closed at its end.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient

Public Class zStampaConformita
    ''' <summary>
    ''' Both connection strings are built from Principale text boxes when this form instance is
    ''' created, so later edits to those boxes do not change them.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Counts pages within one print run: 1 before the first page, 2 while the second page is
    ''' drawn.
    ''' </summary>
    Dim Pagina As Integer = 1

    Private Sub zStampaConformita_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Checked prints the empty background only; unchecked fills it with data.
        If CheckBox1.Checked = True Then
            stampavisitabianca()
        Else
            stampavisita()
        End If
    End Sub
    ''' <summary>
    ''' A new dialog replaces the existing one on each call and is disposed once the modal preview
    ''' closes, so each preview starts from a fresh dialog.
    ''' </summary>
    Private Sub stampavisitabianca()
        PrintPreviewDialog1 = New PrintPreviewDialog

        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty TextBox8 leaves the document's current printer selection unchanged.
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Any failing statement is skipped and the next one runs. If there is no background image,
        ' DrawImage throws and the page comes out blank.
        On Error Resume Next
        ' The image is scaled into an 800 x 1100 box at (10, 50). HasMorePages is never set, so
        ' this document prints a single page.
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)
    End Sub
    ''' <summary>
    ''' Same preview flow as stampavisitabianca, but attached to PrintDocument2, whose handler draws
    ''' the data.
    ''' </summary>
    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog

        PrintPreviewDialog1.Document = PrintDocument2
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub PrintDocument2_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Every statement below runs under this handler. A failed query or a read with no row
        ' makes the dependent statements fail and be skipped, so their text is simply missing from
        ' the page.
        On Error Resume Next
        Dim _SqlCmd As New MySqlCommand
        ' The connection is closed at the end of every page, so it is reopened here for each page.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        _SqlCmd.Connection = objConnection

        Dim q1, alt, his, qt, bordatura, Dentro, sx, indirizzo As String
        Dim cmdSelect, cmdd2 As MySqlCommand
        Dim dw, rdr2 As MySqlDataReader
        Dim sp, va1 As MySqlCommand
        Dim m, d1 As MySqlDataReader
        Dim occhiale, lt, cliente, I2 As Integer
        Dim myFont, myfont1, myfont2, myfont3, myfont4 As System.Drawing.Font


        myFont = New Font("Arial", 10)
        myfont1 = New Font("Arial", 11, FontStyle.Bold)
        myfont2 = New Font("Arial", 10)
        myfont3 = New Font("Arial", 16, FontStyle.Bold)
        myfont4 = New Font("Arial", 7, FontStyle.Bold)


        ' The background goes first so that every later string is drawn on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)

        'datifattura
        'provo una query per vedere se ci sono dei dati inseriti nella Tabellla Dati Fattura
        q1 = "Select count(*) FROM DatiFatture"
        ' The count decides whether the heading block is drawn at all. With zero rows, nothing
        ' from DatiFatture appears.
        sp = New MySqlCommand(q1, objConnection)
        m = sp.ExecuteReader
        m.Read()
        I2 = CInt(m.Item(0))
        m.Close()

        If I2 > 0 Then
            q1 = "Select * FROM DatiFatture"
            va1 = New MySqlCommand(q1, objConnection)
            ' Only the first row is read; any further rows in DatiFatture are ignored.
            d1 = va1.ExecuteReader
            d1.Read()
            Dim percorso As String
            ' Column 10 holds a file path for the logo. If the file does not exist, the else
            ' branch draws the same heading text without the logo.
            percorso = CType(d1.Item(10), String)
            If IO.File.Exists(percorso) = True Then
                Dim logo As Drawing.Image = Drawing.Image.FromFile(percorso)
                e.Graphics.DrawImage(logo, 20, 20, 150, 75)
                ' Disposing right after drawing releases the lock that Image.FromFile keeps on the
                ' file.
                logo.Dispose()

                alt = d1.Item(1).ToString()
                e.Graphics.DrawString(alt, myfont1, Brushes.Black, 270, 35)
                ' Joins columns 2, 3 and 5. For values "A", "12" and "B" it prints "A N° 12 B".
                his = d1.Item(2).ToString & " N° " & d1.Item(3).ToString & " " & d1.Item(5).ToString
                e.Graphics.DrawString(his, myfont1, Brushes.Black, 270, 55)

                qt = d1.Item(7).ToString
                e.Graphics.DrawString(qt, myfont1, Brushes.Black, 675, 110)

                bordatura = d1.Item(9).ToString
                e.Graphics.DrawString(bordatura, myfont1, Brushes.Black, 270, 110)
            Else
                alt = d1.Item(1).ToString()
                e.Graphics.DrawString(alt, myfont1, Brushes.Black, 270, 35)
                his = d1.Item(2).ToString & " N° " & d1.Item(3).ToString & " " & d1.Item(5).ToString
                e.Graphics.DrawString(his, myfont1, Brushes.Black, 270, 55)

                qt = d1.Item(7).ToString
                e.Graphics.DrawString(qt, myfont1, Brushes.Black, 675, 110)

                bordatura = d1.Item(9).ToString
                e.Graphics.DrawString(bordatura, myfont1, Brushes.Black, 270, 110)

            End If
            d1.Close()
        End If

        'datico
        e.Graphics.DrawString(zSchedaCliente.TextBox11.Text, myFont2, Brushes.Black, 30, 215)
        e.Graphics.DrawString(zSchedaCliente.TextBox12.Text, myFont2, Brushes.Black, 215, 215)
        e.Graphics.DrawString(zSchedaCliente.TextBox13.Text, myFont2, Brushes.Black, 390, 215)
        e.Graphics.DrawString(zSchedaCliente.TextBox14.Text, myFont2, Brushes.Black, 530, 215)
        e.Graphics.DrawString(zSchedaCliente.TextBox15.Text, myFont2, Brushes.Black, 570, 215)
        ' Keeps the text before the first "(". For a 10-character text with "(" at index 6, the
        ' first 6 characters are kept. With no "(", the whole text is printed.
        e.Graphics.DrawString(zSchedaCliente.TextBox16.Text.Split("("c)(0), myFont2, Brushes.Black, 610, 215)
        e.Graphics.DrawString(zSchedaCliente.TextBox18.Text, myFont2, Brushes.Black, 680, 215)

        'dettagliolente
        Dentro = "S"
        bordatura = ""
        If Not zSchedaCliente.TextBox47.Text = "" Then
            ' Int drops the fractional part before CInt, so "12" and "12.9" both select lens 12.
            occhiale = CInt(Int((zSchedaCliente.TextBox47.Text)))

            q1 = "SELECT * FROM DettaglioLenteDX WHERE Lente=" & occhiale & ""
            cmdSelect = New MySqlCommand(q1, objConnection)
            dw = cmdSelect.ExecuteReader
            dw.Read()
            ' Right-lens column mapping: columns 8 to 12 fill the y=313 row from x=30 to x=225,
            ' and columns 2 to 6 fill the y=270 row. Column 14 is saved for the combined text
            ' drawn after both lenses.
            e.Graphics.DrawString(dw.Item(8).ToString, myFont2, Brushes.Black, 30, 313)
            e.Graphics.DrawString(dw.Item(9).ToString, myFont2, Brushes.Black, 80, 313)
            e.Graphics.DrawString(dw.Item(10).ToString, myFont2, Brushes.Black, 125, 313)
            e.Graphics.DrawString(dw.Item(11).ToString, myFont2, Brushes.Black, 175, 313)
            e.Graphics.DrawString(dw.Item(12).ToString, myFont2, Brushes.Black, 225, 313)
            e.Graphics.DrawString(dw.Item(7).ToString, myFont2, Brushes.Black, 665, 270)  'asse
            bordatura = dw.Item(14).ToString
            e.Graphics.DrawString(dw.Item(2).ToString, myFont2, Brushes.Black, 30, 270)
            e.Graphics.DrawString(dw.Item(3).ToString, myFont2, Brushes.Black, 170, 270)
            e.Graphics.DrawString(dw.Item(4).ToString, myFont2, Brushes.Black, 345, 270)
            e.Graphics.DrawString(dw.Item(5).ToString, myFont2, Brushes.Black, 465, 270)
            e.Graphics.DrawString(dw.Item(6).ToString, myFont2, Brushes.Black, 580, 270)
            e.Graphics.DrawString(dw.Item(15).ToString, myFont2, Brushes.Black, 730, 313) 'lunghezza

            ' "D" records that a right-lens row was found. The left-lens block then skips the
            ' shared fields, so two values are never printed over each other.
            Dentro = If(dw.HasRows, "D", "S")
            dw.Close()
        End If

        sx = ""
        ' Unlike the right lens, this branch also requires a numeric value before converting.
        If Not zSchedaCliente.TextBox48.Text = "" AndAlso IsNumeric(zSchedaCliente.TextBox48.Text) Then
            occhiale = CInt(Int((zSchedaCliente.TextBox48.Text)))

            q1 = "SELECT * FROM DettaglioLenteSX WHERE Lente=" & occhiale & ""
            cmdSelect = New MySqlCommand(q1, objConnection)
            dw = cmdSelect.ExecuteReader
            dw.Read()
            ' Left-lens values use the same columns 8 to 12 as the right lens, but at x=280 to
            ' x=495 on the y=313 row.
            e.Graphics.DrawString(dw.Item(8).ToString, myFont2, Brushes.Black, 280, 313)
            e.Graphics.DrawString(dw.Item(9).ToString, myFont2, Brushes.Black, 335, 313)
            e.Graphics.DrawString(dw.Item(10).ToString, myFont2, Brushes.Black, 385, 313)
            e.Graphics.DrawString(dw.Item(11).ToString, myFont2, Brushes.Black, 440, 313)
            e.Graphics.DrawString(dw.Item(12).ToString, myFont2, Brushes.Black, 495, 313)
            e.Graphics.DrawString(dw.Item(7).ToString, myFont2, Brushes.Black, 735, 270) 'asse 
            sx = dw.Item(14).ToString
            ' The shared y=270 fields and column 15 come from the left lens only when Dentro is
            ' still "S". That happens when TextBox47 was empty or its query returned no row.
            If Dentro = "S" Then
                e.Graphics.DrawString(dw.Item(2).ToString, myFont2, Brushes.Black, 30, 270)
                e.Graphics.DrawString(dw.Item(3).ToString, myFont2, Brushes.Black, 170, 270)
                e.Graphics.DrawString(dw.Item(4).ToString, myFont2, Brushes.Black, 345, 270)
                e.Graphics.DrawString(dw.Item(5).ToString, myFont2, Brushes.Black, 465, 270)
                e.Graphics.DrawString(dw.Item(6).ToString, myFont2, Brushes.Black, 580, 270)
                e.Graphics.DrawString(dw.Item(15).ToString, myFont2, Brushes.Black, 730, 313) 'lunghezza 
            End If
            ' Column 13 is drawn only from the left lens; the right lens has no counterpart.
            e.Graphics.DrawString(dw.Item(13).ToString, myFont2, Brushes.Black, 560, 313)
            dw.Close()
        End If
        ' Combines column 14 of both lenses. For "A" and "B" it prints "A / B"; with neither lens
        ' present it prints " / ".
        e.Graphics.DrawString(bordatura & " / " & sx, myFont2, Brushes.Black, 600, 313)

        'cliente2
        cliente = CInt(Int((zSchedaCliente.TextBox35.Text)))
        'prelievo la ragione sociale/nome/cognome del cliente2
        q1 = "SELECT * FROM Anagrafica WHERE ID=" & cliente & ""
        ' TextBox35 is converted the same way as the lens numbers, and the first matching
        ' Anagrafica row supplies the name line and the address line.
        cmdSelect = New MySqlCommand(q1, objConnection)
        dw = cmdSelect.ExecuteReader
        dw.Read()
        alt = dw.Item(2).ToString & " " & dw.Item(3).ToString & "   codice fiscale " & dw.Item(4).ToString
        e.Graphics.DrawString(alt, myFont2, Brushes.Black, 230, 365)

        ' Concatenates columns 8, 9, 7, 31 and 10. For "Roma", "5", "X", "Y" and "100" it gives
        ' "Via Roma N°5 - X (Y) CAP 100".
        indirizzo = "Via " + dw.Item(8).ToString + " N°" + dw.Item(9).ToString + " - " + dw.Item(7).ToString + " (" + dw.Item(31).ToString + ") " + "CAP " + dw.Item(10).ToString

        e.Graphics.DrawString(indirizzo, myFont2, Brushes.Black, 115, 380)
        dw.Close()

        'DettaglioMontatura
        If Not zSchedaCliente.TextBox46.Text = "" Then
            ' occhiale is reused here to hold the frame key from TextBox46.
            occhiale = CInt(Int((zSchedaCliente.TextBox46.Text)))

            q1 = "SELECT * FROM DettaglioMontatura WHERE Occhiale=" & occhiale & ""
            cmdd2 = New MySqlCommand(q1, objConnection)
            rdr2 = cmdd2.ExecuteReader
            rdr2.Read()

            Dim data1 As Date
            ' Column 3 must hold a date. When drawn, it is turned into text with the current
            ' culture's date format.
            data1 = CType(rdr2.Item(3), Date)
            e.Graphics.DrawString(data1.Date, myFont2, Brushes.Black, 515, 450)

            e.Graphics.DrawString(rdr2.Item(4).ToString, myFont2, Brushes.Black, 630, 450)
            ' Exactly one of two X marks at y=347 is drawn: x=222 for "P", and x=477 for any other
            ' value, including empty.
            If rdr2.Item(2).ToString = "P" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 222, 347)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 477, 347)
            End If
            ' When the flag is "S", an X is drawn and column 6 is printed below it with the same
            ' 50-character two-line split used above.
            If rdr2.Item(5).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 500)
                lt = 50
                ' Texts over 50 characters print on two lines: indexes 0-49 on the first, 50 to
                ' the end on the second. For 60 characters the second line holds 10 characters.
                If rdr2.Item(6).ToString.Length > 50 Then
                    e.Graphics.DrawString(rdr2.Item(6).ToString.Substring(0, lt), myFont2, Brushes.Black, 420, 514)
                    e.Graphics.DrawString(rdr2.Item(6).ToString.Substring(lt), myFont2, Brushes.Black, 420, 528)
                Else
                    e.Graphics.DrawString(rdr2.Item(6).ToString, myFont2, Brushes.Black, 420, 514)
                End If
            End If

            ' Same flag-and-text pattern, for columns 7 and 8, one block lower.
            If rdr2.Item(7).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 545)
                lt = 50
                If rdr2.Item(8).ToString.Length > 50 Then
                    e.Graphics.DrawString(rdr2.Item(8).ToString.Substring(0, lt), myFont2, Brushes.Black, 420, 559)
                    e.Graphics.DrawString(rdr2.Item(8).ToString.Substring(lt), myFont2, Brushes.Black, 420, 573)
                Else
                    e.Graphics.DrawString(rdr2.Item(8).ToString, myFont2, Brushes.Black, 420, 559)
                End If
            End If


            ' Columns 10 to 13 are looked at only when column 9 is "S". Otherwise their flags and
            ' texts are not drawn, whatever they hold.
            If rdr2.Item(9).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 588)
                If rdr2.Item(10).ToString = "S" Then
                    e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 661)
                    lt = 50
                    If rdr2.Item(11).ToString.Length > 50 Then
                        e.Graphics.DrawString(rdr2.Item(11).ToString.Substring(0, lt), myFont2, Brushes.Black, 420, 675)
                        e.Graphics.DrawString(rdr2.Item(11).ToString.Substring(lt), myFont2, Brushes.Black, 420, 689)
                    Else
                        e.Graphics.DrawString(rdr2.Item(11).ToString, myFont2, Brushes.Black, 420, 675)
                    End If
                End If
                If rdr2.Item(12).ToString = "S" Then
                    e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 709)
                    lt = 50
                    If rdr2.Item(13).ToString.Length > 50 Then
                        e.Graphics.DrawString(rdr2.Item(13).ToString.Substring(0, lt), myFont2, Brushes.Black, 420, 723)
                        e.Graphics.DrawString(rdr2.Item(13).ToString.Substring(lt), myFont2, Brushes.Black, 420, 737)
                    Else
                        e.Graphics.DrawString(rdr2.Item(13).ToString, myFont2, Brushes.Black, 420, 723)
                    End If
                End If
            End If


            ' Each of the three yes/no rows at y=751, 765 and 779 gets one X: at x=660 for "S",
            ' and at x=756 for anything else.
            If rdr2.Item(14).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 660, 751)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 756, 751)
            End If

            If rdr2.Item(15).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 660, 765)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 756, 765)
            End If

            If rdr2.Item(16).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 660, 779)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 756, 779)
            End If

            ' "E" puts the X at (428, 964); every other value puts it at (640, 948).
            If rdr2.Item(23).ToString = "E" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 428, 964)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 640, 948)

            End If

            ' Two columns of six values share the same y steps: columns 17 to 22 at x=685, and
            ' columns 24 to 29 at x=747. Column 23 sits between them and was used above.
            e.Graphics.DrawString(rdr2.Item(17).ToString, myFont2, Brushes.Black, 685, 807)
            e.Graphics.DrawString(rdr2.Item(18).ToString, myFont2, Brushes.Black, 685, 824)
            e.Graphics.DrawString(rdr2.Item(19).ToString, myFont2, Brushes.Black, 685, 841)
            e.Graphics.DrawString(rdr2.Item(20).ToString, myFont2, Brushes.Black, 685, 865)
            e.Graphics.DrawString(rdr2.Item(21).ToString, myFont2, Brushes.Black, 685, 887)
            e.Graphics.DrawString(rdr2.Item(22).ToString, myFont2, Brushes.Black, 685, 913)

            e.Graphics.DrawString(rdr2.Item(24).ToString, myFont2, Brushes.Black, 747, 807)
            e.Graphics.DrawString(rdr2.Item(25).ToString, myFont2, Brushes.Black, 747, 824)
            e.Graphics.DrawString(rdr2.Item(26).ToString, myFont2, Brushes.Black, 747, 841)
            e.Graphics.DrawString(rdr2.Item(27).ToString, myFont2, Brushes.Black, 747, 865)
            e.Graphics.DrawString(rdr2.Item(28).ToString, myFont2, Brushes.Black, 747, 887)
            e.Graphics.DrawString(rdr2.Item(29).ToString, myFont2, Brushes.Black, 747, 913)

            ' The reader must be closed before another command can run on the same connection.
            rdr2.Close()

        End If

        ' Prints today's date near the bottom edge of the page.
        e.Graphics.DrawString(Date.Today.Date, myfont1, Brushes.Black, 60, 1125)

        'pagine
        If Pagina = 2 Then
            ' On the second call the run ends and Pagina resets to 1, so the next preview again
            ' produces two pages. Both pages carry the same content.
            e.HasMorePages = False
            Pagina = 1
        Else
            e.HasMorePages = True
            Pagina = 2
        End If

        ' Closing here pairs with the open at the start of the handler.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The fonts are created anew on each page and disposed here. myFont2 in the drawing calls
        ' is the same variable as myfont2, because Visual Basic names are case-insensitive.
        myFont.Dispose()
        myfont1.Dispose()
        myfont2.Dispose()
        myfont3.Dispose()
        myfont4.Dispose()

    End Sub

End Class
