' Shows a print preview of one of two documents, chosen by a check box: a bare background image,
' or the same image overlaid with text read from the OleDb database and from the customer form's
' text boxes. Both preview routines build a fresh dialog, attach a PrintDocument, apply the
' printer name from the main window and show the dialog modally. The detailed page handler shares
' the form-level connection and the Pagina counter across PrintPage calls. Each print run emits
' two identical pages, and Pagina is reset to 1 after the second page so the next run starts over.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class StampaConformita
    ''' <summary>
    ''' The database path is read once, at construction; later changes in the main window do not
    ''' reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Page number within the current print run, 1 or 2. It persists between PrintPage calls and
    ''' between runs.
    ''' </summary>
    Dim Pagina As Integer = 1

    Public Sub New()
        InitializeComponent()
        ' Wired here, not with Handles; adding Handles too would run each page handler twice.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub

    Private Sub StampaConformita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' A checked box prints only the background image; otherwise the full page with database data
    ''' is printed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked = True Then
            Call stampavisitabianca()
        Else : Call stampavisita()
        End If

    End Sub
    ''' <summary>
    ''' Previews PrintDocument1, whose page handler draws only the background image.
    ''' </summary>
    Private Sub stampavisitabianca()
        ' A new dialog is built on each call and disposed once it closes; the PrintDocument it
        ' shows belongs to the form and is reused.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty name keeps the document's current printer.
        If Principale.TextBox8.Text <> "" Then
            ' The name is stored on the PrintDocument's own settings, so it stays in effect for
            ' later runs even if the text box is emptied afterwards.
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub
    ''' <summary>
    ''' Previews PrintDocument2, the page filled with invoice header, lens, customer and frame data.
    ''' </summary>
    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs)
        On Error Resume Next
        ' Draws the background at (10,50), scaled to 800 by 1100 in the default hundredths of an
        ' inch. If the image is missing, the error is skipped and the page stays blank.
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)
    End Sub

    Private Sub PrintDocument2_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Every failing statement below is skipped and execution resumes at the next one. A
        ' missing row or column therefore only drops the affected text, and the page-count and
        ' cleanup steps at the end still run.
        On Error Resume Next
        Dim _SqlCmd As New OleDbCommand
        ' The connection is closed at the end of every page, so each PrintPage call reopens it
        ' here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        _SqlCmd.Connection = objConnection

        Dim q1, alt, his, qt, bordatura, Dentro, sx, indirizzo As String
        Dim cmdSelect, cmdd2 As OleDbCommand
        Dim dw, rdr2 As OleDbDataReader
        Dim sp, va1 As OleDbCommand
        Dim m, d1 As OleDbDataReader
        Dim occhiale, lt, cliente, I2 As Integer
        Dim myFont, myfont1, myfont2, myfont3, myfont4 As System.Drawing.Font


        myFont = New Font("Arial", 10)
        myfont1 = New Font("Arial", 11, FontStyle.Bold)
        myfont2 = New Font("Arial", 10)
        myfont3 = New Font("Arial", 16, FontStyle.Bold)
        myfont4 = New Font("Arial", 7, FontStyle.Bold)


        ' The background is drawn first so that all later text lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)

        q1 = "Select count(*) FROM DatiFatture"
        sp = New OleDbCommand(q1, objConnection)
        m = sp.ExecuteReader
        m.Read()
        ' The row count decides whether the header block is drawn at all; with zero rows the
        ' header area is left empty.
        I2 = CInt(m.Item(0))
        m.Close()

        If I2 > 0 Then
            q1 = "Select * FROM DatiFatture"
            va1 = New OleDbCommand(q1, objConnection)
            d1 = va1.ExecuteReader
            ' Only the first row of DatiFatture is used.
            d1.Read()
            Dim percorso As String
            ' Column 10 holds a path to a logo file. When the file is absent the logo is skipped,
            ' but the same header text is drawn in the Else branch.
            percorso = CType(d1.Item(10), String)
            If IO.File.Exists(percorso) = True Then
                Dim logo As Drawing.Image = Drawing.Image.FromFile(percorso)
                e.Graphics.DrawImage(logo, 20, 20, 150, 75)
                logo.Dispose()

                alt = d1.Item(1).ToString()
                e.Graphics.DrawString(alt, myfont1, Brushes.Black, 270, 35)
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

        e.Graphics.DrawString(SchedaCliente.TextBox11.Text, myFont2, Brushes.Black, 30, 215)
        e.Graphics.DrawString(SchedaCliente.TextBox12.Text, myFont2, Brushes.Black, 215, 215)
        e.Graphics.DrawString(SchedaCliente.TextBox13.Text, myFont2, Brushes.Black, 390, 215)
        e.Graphics.DrawString(SchedaCliente.TextBox14.Text, myFont2, Brushes.Black, 530, 215)
        e.Graphics.DrawString(SchedaCliente.TextBox15.Text, myFont2, Brushes.Black, 570, 215)
        ' Only the text before the first "(" is printed, so "abc (x)" prints as "abc ".
        e.Graphics.DrawString(SchedaCliente.TextBox16.Text.Split("("c)(0), myFont2, Brushes.Black, 610, 215)
        e.Graphics.DrawString(SchedaCliente.TextBox18.Text, myFont2, Brushes.Black, 680, 215)

        ' Dentro starts as "S". It becomes "D" only when the right-lens query returns a row.
        ' Bordatura is cleared because it is reused below for the right-lens value.
        Dentro = "S"
        bordatura = ""
        If Not SchedaCliente.TextBox47.Text = "" Then
            ' Only emptiness is tested here, while the left-lens block also checks IsNumeric. Int
            ' keeps the whole-number part, so "12.7" becomes 12.
            occhiale = CInt(Int((SchedaCliente.TextBox47.Text)))

            q1 = "SELECT * FROM DettaglioLenteDX WHERE Lente=?"
            cmdSelect = New OleDbCommand(q1, objConnection)
            cmdSelect.Parameters.AddWithValue("?", occhiale)
            dw = cmdSelect.ExecuteReader
            dw.Read()
            e.Graphics.DrawString(dw.Item(8).ToString, myFont2, Brushes.Black, 30, 313)
            e.Graphics.DrawString(dw.Item(9).ToString, myFont2, Brushes.Black, 80, 313)
            e.Graphics.DrawString(dw.Item(10).ToString, myFont2, Brushes.Black, 125, 313)
            e.Graphics.DrawString(dw.Item(11).ToString, myFont2, Brushes.Black, 175, 313)
            e.Graphics.DrawString(dw.Item(12).ToString, myFont2, Brushes.Black, 225, 313)
            ' The right axis goes at x=665 and the left axis at x=735 on the same row.
            e.Graphics.DrawString(dw.Item(7).ToString, myFont2, Brushes.Black, 665, 270)  'asse
            ' The right-lens value is kept so it can be printed together with the left-lens value
            ' further down.
            bordatura = dw.Item(14).ToString
            ' Columns 2–6 and 15 are shared fields of the lens pair. The left-lens block prints
            ' them only when no right-lens row filled them.
            e.Graphics.DrawString(dw.Item(2).ToString, myFont2, Brushes.Black, 30, 270)
            e.Graphics.DrawString(dw.Item(3).ToString, myFont2, Brushes.Black, 170, 270)
            e.Graphics.DrawString(dw.Item(4).ToString, myFont2, Brushes.Black, 345, 270)
            e.Graphics.DrawString(dw.Item(5).ToString, myFont2, Brushes.Black, 465, 270)
            e.Graphics.DrawString(dw.Item(6).ToString, myFont2, Brushes.Black, 580, 270)
            e.Graphics.DrawString(dw.Item(15).ToString, myFont2, Brushes.Black, 730, 313) 'lunghezza

            ' HasRows is still valid after Read. When there is no row, Read is false, the Item
            ' calls above fail and are skipped, and Dentro stays "S".
            Dentro = If(dw.HasRows, "D", "S")
            dw.Close()
        End If

        sx = ""
        If Not SchedaCliente.TextBox48.Text = "" AndAlso IsNumeric(SchedaCliente.TextBox48.Text) Then
            occhiale = CInt(Int((SchedaCliente.TextBox48.Text)))

            q1 = "SELECT * FROM DettaglioLenteSX WHERE Lente=?"
            cmdSelect = New OleDbCommand(q1, objConnection)
            cmdSelect.Parameters.AddWithValue("?", occhiale)
            dw = cmdSelect.ExecuteReader
            dw.Read()
            e.Graphics.DrawString(dw.Item(8).ToString, myFont2, Brushes.Black, 280, 313)
            e.Graphics.DrawString(dw.Item(9).ToString, myFont2, Brushes.Black, 335, 313)
            e.Graphics.DrawString(dw.Item(10).ToString, myFont2, Brushes.Black, 385, 313)
            e.Graphics.DrawString(dw.Item(11).ToString, myFont2, Brushes.Black, 440, 313)
            e.Graphics.DrawString(dw.Item(12).ToString, myFont2, Brushes.Black, 495, 313)
            e.Graphics.DrawString(dw.Item(7).ToString, myFont2, Brushes.Black, 735, 270) 'asse 
            ' Sx receives the left-lens counterpart of bordatura for the combined label.
            sx = dw.Item(14).ToString
            If Dentro = "S" Then
                e.Graphics.DrawString(dw.Item(2).ToString, myFont2, Brushes.Black, 30, 270)
                e.Graphics.DrawString(dw.Item(3).ToString, myFont2, Brushes.Black, 170, 270)
                e.Graphics.DrawString(dw.Item(4).ToString, myFont2, Brushes.Black, 345, 270)
                e.Graphics.DrawString(dw.Item(5).ToString, myFont2, Brushes.Black, 465, 270)
                e.Graphics.DrawString(dw.Item(6).ToString, myFont2, Brushes.Black, 580, 270)
                e.Graphics.DrawString(dw.Item(15).ToString, myFont2, Brushes.Black, 730, 313) 'lunghezza 
            End If
            ' Column 13 is printed only from the left-lens record.
            e.Graphics.DrawString(dw.Item(13).ToString, myFont2, Brushes.Black, 560, 313)
            dw.Close()
        End If
        ' Prints "right / left". For example, right "A" and left "B" give "A / B"; with neither
        ' lens only " / " appears.
        e.Graphics.DrawString(bordatura & " / " & sx, myFont2, Brushes.Black, 600, 313)

        ' There is no empty check on this field, unlike the lens and frame IDs.
        cliente = CInt(Int((SchedaCliente.TextBox35.Text)))
        q1 = "SELECT * FROM Anagrafica WHERE ID=?"
        cmdSelect = New OleDbCommand(q1, objConnection)
        cmdSelect.Parameters.AddWithValue("?", cliente)
        dw = cmdSelect.ExecuteReader
        dw.Read()
        alt = dw.Item(2).ToString & " " & dw.Item(3).ToString & "   codice fiscale " & dw.Item(4).ToString
        e.Graphics.DrawString(alt, myFont2, Brushes.Black, 230, 365)

        ' The address is built as "Via <8> N°<9> - <7> (<31>) CAP <10>", using the record's column
        ' numbers.
        indirizzo = "Via " + dw.Item(8).ToString + " N°" + dw.Item(9).ToString + " - " + dw.Item(7).ToString + " (" + dw.Item(31).ToString + ") " + "CAP " + dw.Item(10).ToString

        e.Graphics.DrawString(indirizzo, myFont2, Brushes.Black, 115, 380)
        dw.Close()

        If Not SchedaCliente.TextBox46.Text = "" Then
            occhiale = CInt(Int((SchedaCliente.TextBox46.Text)))

            q1 = "SELECT * FROM DettaglioMontatura WHERE Occhiale=?"
            cmdd2 = New OleDbCommand(q1, objConnection)
            cmdd2.Parameters.AddWithValue("?", occhiale)
            rdr2 = cmdd2.ExecuteReader
            rdr2.Read()

            Dim data1 As Date
            ' The date is passed to DrawString, which converts it to a string. Since .Date sets
            ' the time to midnight, only the date part is printed in the current culture's format.
            data1 = CType(rdr2.Item(3), Date)
            e.Graphics.DrawString(data1.Date, myFont2, Brushes.Black, 515, 450)

            e.Graphics.DrawString(rdr2.Item(4).ToString, myFont2, Brushes.Black, 630, 450)
            ' Exactly one of the two boxes gets an "X": one at x=222 for "P", the other at x=477
            ' for any other value.
            If rdr2.Item(2).ToString = "P" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 222, 347)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 477, 347)
            End If
            If rdr2.Item(5).ToString = "S" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 424, 500)
                lt = 50
                If rdr2.Item(6).ToString.Length > 50 Then
                    e.Graphics.DrawString(rdr2.Item(6).ToString.Substring(0, lt), myFont2, Brushes.Black, 420, 514)
                    e.Graphics.DrawString(rdr2.Item(6).ToString.Substring(lt), myFont2, Brushes.Black, 420, 528)
                Else
                    e.Graphics.DrawString(rdr2.Item(6).ToString, myFont2, Brushes.Black, 420, 514)
                End If
            End If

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


            ' The two sub-options in columns 10–13 are considered only when the flag in column 9
            ' is "S".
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


            ' Each of these three flags puts an "X" in the left column (x=660) for "S" and in the
            ' right column (x=756) for anything else.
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

            ' The mark for "E" goes at (428,964); any other value, including an empty one, is
            ' marked at (640,948).
            If rdr2.Item(23).ToString = "E" Then
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 428, 964)
            Else
                e.Graphics.DrawString("X", myfont1, Brushes.Black, 640, 948)

            End If

            ' Two parallel columns of six values: columns 17–22 at x=685 and columns 24–29 at
            ' x=747, sharing the same row heights.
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

            rdr2.Close()

        End If

        ' The print date is today's date, shown without a time part for the same reason as the
        ' frame date.
        e.Graphics.DrawString(Date.Today.Date, myfont1, Brushes.Black, 60, 1125)

        ' The first call asks for another page and sets Pagina to 2; the second ends the run and
        ' resets Pagina to 1, so every preview or print produces two identical pages.
        If Pagina = 2 Then
            e.HasMorePages = False
            Pagina = 1
        Else
            e.HasMorePages = True
            Pagina = 2
        End If

        ' Closing here pairs with the open at the top, so the connection is open only while one
        ' page is being drawn.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' All five fonts are created anew on each page, so each is released here before the
        ' handler returns.
        myFont.Dispose()
        myfont1.Dispose()
        myfont2.Dispose()
        myfont3.Dispose()
        myfont4.Dispose()

    End Sub
End Class
