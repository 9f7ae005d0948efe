' Event handlers for the client card form. The two ADD buttons copy row 0 of an eye's grid into
' row 2, add the typed value to column 0 and refresh that eye's table. Several buttons reopen a
' child form inside Principale. PrintDocument4 prints two pages, using PaginaPFF as the page
' counter: page one has the business header, the client's name, a signature image and a date, and
' page two has two stored images. Conevtritore64Img turns the base64 text kept in FirmaFacile into
' images for that printout, and the text-change handlers raise the NuovaLACAperta and
' NuovaLiquidoAperta flags.
Imports System.IO

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    Private Sub Button50_Click(sender As System.Object, e As System.EventArgs) Handles Button50.Click
        TastoADDdx = 1
        If IsNumeric(TextBox38.Text) = False Then
            MsgBox("Valore ADD non valido!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Risposta2 As MsgBoxResult = MsgBox("Applicare l'addizionale " & TextBox38.Text & "?", MsgBoxStyle.YesNo)
        If Risposta2 = MsgBoxResult.Yes Then
            ' Multiplying by 1 forces the grid's Object values into numbers. CDbl reads TextBox38
            ' with the current culture, and the Leave handler has already turned dots into commas.
            ' For example, 1,5 in row 0 plus an ADD of 2,25 gives 3,75 in row 2, and columns 1 and
            ' 2 are copied over unchanged.
            DataGridView1.Item(0, 2).Value = (DataGridView1.Item(0, 0).Value * 1) + (CDbl(TextBox38.Text) * 1)
            DataGridView1.Item(1, 2).Value = DataGridView1.Item(1, 0).Value
            DataGridView1.Item(2, 2).Value = DataGridView1.Item(2, 0).Value
            AggiornaTabellaDXVisita()
        End If
        TastoADDdx = 0
    End Sub

    Private Sub Button51_Click(sender As System.Object, e As System.EventArgs) Handles Button51.Click
        TastoADDsx = 1
        If IsNumeric(TextBox39.Text) = False Then
            MsgBox("Valore ADD non valido!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Risposta2 As MsgBoxResult = MsgBox("Applicare l'addizionale " & TextBox39.Text & "?", MsgBoxStyle.YesNo)
        If Risposta2 = MsgBoxResult.Yes Then
            ' Same rule as the right eye, on DataGridView2 with the value from TextBox39.
            DataGridView2.Item(0, 2).Value = (DataGridView2.Item(0, 0).Value * 1) + (CDbl(TextBox39.Text) * 1)
            DataGridView2.Item(1, 2).Value = DataGridView2.Item(1, 0).Value
            DataGridView2.Item(2, 2).Value = DataGridView2.Item(2, 0).Value
            AggiornaTabellaSXVisita()
        End If
        TastoADDsx = 0
    End Sub

    Private Sub Button52_Click(sender As System.Object, e As System.EventArgs) Handles Button52.Click
        Principale.Audio("Click")
        ' Closing the default instance first means the next reference creates a fresh form, so the
        ' form reopens from its initial state as an MDI child of Principale.
        StampaconformitaLAC.Close()
        StampaconformitaLAC.MdiParent = Principale
        StampaconformitaLAC.Show()
    End Sub

    Private Sub Button53_Click(sender As System.Object, e As System.EventArgs) Handles Button53.Click

        ' Synchronisation starts only when the status label reads exactly this text; otherwise the
        ' click does nothing and shows no message.
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            SincronizzaAOL.ModClienteAOL(ID)
            MsgBox("La sincronizzazione di questo Cliente è avviata.", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub Button54_Click(sender As System.Object, e As System.EventArgs) Handles Button54.Click
        Principale.Audio("Click")
        FirmaFacile.Close()
        FirmaFacile.MdiParent = Principale
        FirmaFacile.Show()
    End Sub

    Private Sub PrintDocument4_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument4.PrintPage
        Dim fnt As New Font("Arial", 10)
        Dim TotaleForme As Integer
        Dim CMDccc = objConnection.CreateCommand()
        Dim AccePMSU, Sql0, Sql1, Sql, ImgLogo, Stringa, PercorsoFoto, Accetta As String
        AccePMSU = ""
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CMDccc.Connection = objConnection


        ' PaginaPFF must be 1 when printing starts; this event runs once per page and the counter
        ' picks which page to draw.
        If PaginaPFF = 1 Then
            ' The background image is stretched to 800 by 1000 in the page's default units of
            ' hundredths of an inch.
            e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)
            Stringa = ""

            Dim Ft1 As New Font("Arial", 9, FontStyle.Bold)
            Dim Ft2 As New Font("Arial", 9, FontStyle.Bold)

            Sql = "Select * FROM DatiFatture"
            Dim MyCommand = NuovoComando(objConnection, Sql)
            Dim Dr As Common.DbDataReader = MyCommand.ExecuteReader

            ' Only the first row of DatiFatture is read, and its fields are taken by column
            ' position.
            Dr.Read()

            ImgLogo = Dr.Item(10)
            ' With a logo file present, the header text moves right to x=270 beside the logo;
            ' without one, the same lines start at x=60.
            If System.IO.File.Exists(ImgLogo) = True Then
                e.Graphics.DrawImage(Bitmap.FromFile(ImgLogo), 60, 20, 200, 100)
                Stringa = Dr.Item(1).ToString
                e.Graphics.DrawString(Stringa, Ft1, Brushes.Black, 270, 20)
                Stringa = Dr.Item(2).ToString & "   N° " & Dr.Item(3).ToString
                e.Graphics.DrawString(Stringa, Ft1, Brushes.Black, 270, 40)
                Stringa = "CAP " & Dr.Item(4).ToString & " - " & Dr.Item(5).ToString & " - " & Dr.Item(6).ToString
                e.Graphics.DrawString(Stringa, Ft1, Brushes.Black, 270, 60)
                Stringa = "Piva " & Dr.Item(7).ToString & " - CF " & Dr.Item(8).ToString
                e.Graphics.DrawString(Stringa, Ft1, Brushes.Black, 270, 80)
                ' The registration line is printed only when column 9 is not empty.
                If Dr.Item(9).ToString <> "" Then
                    Stringa = "Reg. Sanità N° " & Dr.Item(9).ToString
                    e.Graphics.DrawString(Stringa, Ft1, Brushes.Black, 270, 100)
                End If
            Else
                Stringa = Dr.Item(1).ToString
                e.Graphics.DrawString(Stringa, Ft2, Brushes.Black, 60, 20)
                Stringa = Dr.Item(2).ToString & "   N° " & Dr.Item(3).ToString
                e.Graphics.DrawString(Stringa, Ft2, Brushes.Black, 60, 40)
                Stringa = "CAP " & Dr.Item(4).ToString & " - " & Dr.Item(5).ToString & " - " & Dr.Item(6).ToString
                e.Graphics.DrawString(Stringa, Ft2, Brushes.Black, 60, 60)
                Stringa = "Piva " & Dr.Item(7).ToString & " - CF " & Dr.Item(8).ToString
                e.Graphics.DrawString(Stringa, Ft2, Brushes.Black, 60, 80)
                If Dr.Item(9).ToString <> "" Then
                    Stringa = "Reg. Sanità N° " & Dr.Item(9).ToString
                    e.Graphics.DrawString(Stringa, Ft2, Brushes.Black, 60, 100)
                End If
            End If
            Dr.Close()
            e.Graphics.DrawString("Sig. " & TextBox2.Text & " " & TextBox1.Text, fnt, Brushes.Black, 540, 120)
            e.Graphics.DrawString("Egr. Sig. " & TextBox2.Text & " " & TextBox1.Text, fnt, Brushes.Black, 60, 210)
            'CONTROLLO TRATTAMENTO
            Sql = "SELECT Count(*) FROM Privacy WHERE Cliente=" & ID & ""
            Dim MyCommand7 = NuovoComando(objConnection, Sql)
            Dim Dr7 As Common.DbDataReader = MyCommand7.ExecuteReader
            Dr7.Read()
            TotaleForme = Dr7.Item(0)
            Dr7.Close()

            'FIRMA FACILE
            Dim Dr8 As DataRow = LeggiRighe(ConnessioneAccess(), "SELECT * FROM FirmaFacile WHERE IDCliente=@p0 AND DataScadenza>=@p1 Order By ID Desc", ID, Date.Today).Rows(0)
            ' The newest non-expired FirmaFacile row for this client (highest ID first) supplies
            ' column 3, a base64 image drawn in the signature area.
            e.Graphics.DrawImage(Conevtritore64Img(Dr8.Item(3)), 450, 520, 300, 100)


            ' The date under the text depends on the Privacy count. With no record, today's date
            ' is printed, unpadded, so day 5 of month 3 appears as 5/3 followed by the year.
            ' Otherwise the Data field of the first row returned is used.
            If TotaleForme = 0 Then
                e.Graphics.DrawString(AccePMSU & " " & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year, fnt, Brushes.Black, 60, 550)
            Else
                Sql = "SELECT Data FROM Privacy WHERE Cliente=" & ID & ""
                Dim MyCommand9 = NuovoComando(objConnection, Sql)
                Dim Dr9 As Common.DbDataReader = MyCommand9.ExecuteReader
                Dr9.Read()
                ' Only the first ten characters of the stored Data text are kept. AccePMSU is
                ' still empty, so the line starts with a single space.
                e.Graphics.DrawString(AccePMSU & " " & Dr9.Item(0).ToString.Substring(0, 10), fnt, Brushes.Black, 60, 550)
                Dr9.Close()
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Moving the counter to 2 and setting HasMorePages makes the print system raise this
            ' event again, which then takes the second-page branch.
            PaginaPFF = PaginaPFF + 1
            e.HasMorePages = True

        Else

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            'FIRMA FACILE
            Dim Dr3 As DataRow = LeggiRighe(ConnessioneAccess(), "SELECT * FROM FirmaFacile WHERE IDCliente=@p0 AND DataScadenza>=@p1 Order By ID Desc", ID, Date.Today).Rows(0)

            ' Page two reads columns 4 and 5 of the same newest valid FirmaFacile row and stacks
            ' them as two 400 by 400 images.
            e.Graphics.DrawImage(Conevtritore64Img(Dr3.Item(4)), 200, 100, 400, 400)   'FRONTE
            e.Graphics.DrawImage(Conevtritore64Img(Dr3.Item(5)), 200, 600, 400, 400)   'RETRO

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' The counter returns to 1 so that a later preview or print run starts again from page
            ' one.
            PaginaPFF = 1
            e.HasMorePages = False
        End If

    End Sub

    Public Function Conevtritore64Img(ByVal base64string As String) As Image
        Dim ms As New MemoryStream()

        ' Each space is read as '+'. FromBase64String skips whitespace, so a '+' that arrived as a
        ' space would otherwise be dropped and the decoded bytes would shift.
        base64string = base64string.Replace(" ", "+")

        Dim imageBytes As Byte() = Convert.FromBase64String(base64string)
        ms = New MemoryStream(imageBytes)
        ' Image.FromStream needs its stream to stay open for the image's lifetime, so the
        ' MemoryStream is left open and not disposed here.
        Dim returnImage As Image = Image.FromStream(ms)
        Return returnImage
    End Function

    Private Sub RadioButton8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton8.CheckedChanged
        ' RicercaMontatura reruns on both checking and unchecking, so one switch between radio
        ' buttons can call it twice.
        RicercaMontatura()
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton5.CheckedChanged
        RicercaMontatura()
    End Sub

    Private Sub TextBox38_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox38.Leave
        ' A typed "1.25" becomes "1,25" when the field loses focus, so the ADD button's IsNumeric
        ' check and CDbl conversion see a comma decimal.
        TextBox38.Text = TextBox38.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox38_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox38.TextChanged

    End Sub

    Private Sub TextBox39_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox39.Leave
        TextBox39.Text = TextBox39.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox39_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox39.TextChanged

    End Sub

    Private Sub DateTimePicker5_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker5.ValueChanged

    End Sub


    ''' <summary>
    ''' The right eye's grid put in the card's format and its diagram drawn again, after its values
    ''' were changed from outside the grid (ADD, an instrument's import).
    ''' </summary>
    Public Sub AggiornaTabellaDXVisita()
        SuperControlloGrigliaD()
        tabellaDXCarico()
    End Sub

    ''' <summary>
    ''' Left-eye counterpart of AggiornaTabellaDXVisita, in the same order: the grid check runs
    ''' before the table is loaded again.
    ''' </summary>
    Public Sub AggiornaTabellaSXVisita()
        SuperControlloGrigliaS()
        tabellaSXCarico()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A new contact lens card: the fields emptied for SALVA NUOVA LAC.
        Principale.Audio("Click")
        ' Clearing these boxes also fires TextBox52_TextChanged for the ones it handles, but the
        ' flag is set again below in case none of their texts changed.
        For Each Casella As TextBox In {TextBox88, TextBox72, TextBox71, TextBox69, TextBox68, TextBox67, TextBox64, TextBox63, TextBox85, TextBox91,
                                        TextBox87, TextBox61, TextBox60, TextBox58, TextBox57, TextBox56, TextBox53, TextBox52, TextBox86, TextBox92, TextBox73}
            Casella.Text = ""
        Next
        DateTimePicker2.Value = Date.Today
        DateTimePicker3.Value = Date.Today
        NuovaLACAperta = 1
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Principale.Audio("Click")
        ImmaginiCliente.Close()
        ImmaginiCliente.MdiParent = Principale
        ImmaginiCliente.Show()
    End Sub

    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        ' The contact lens card and the solutions (PrintDocument3), in the print preview.
        Principale.Audio("Click")
        ' A new preview dialog is built on each click and bound to PrintDocument3.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument3
        ' The printer named in Principale.TextBox8 is used only when that box is filled; otherwise
        ' the document keeps its default printer.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click
        Principale.Audio("Click")
        ProveLAC.Close()
        ProveLAC.MdiParent = Principale
        ProveLAC.Show()
    End Sub

    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        Principale.Audio("Click")
        LiquidiLAC.Close()
        LiquidiLAC.MdiParent = Principale
        LiquidiLAC.Show()
    End Sub

    ''' <summary>
    ''' All six check boxes share this handler, and their only shared effect here is the selection
    ''' sound.
    ''' </summary>
    Private Sub CheckBox17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged, CheckBox18.CheckedChanged, CheckBox19.CheckedChanged, CheckBox20.CheckedChanged, CheckBox21.CheckedChanged, CheckBox22.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        ' The solution of the type chosen.
        riepiliquido()
    End Sub

    Private Sub TextBox52_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox52.TextChanged, TextBox53.TextChanged, TextBox56.TextChanged, TextBox60.TextChanged, TextBox61.TextChanged, TextBox63.TextChanged, TextBox64.TextChanged, TextBox67.TextChanged, TextBox71.TextChanged, TextBox72.TextChanged, TextBox85.TextChanged, TextBox86.TextChanged
        ' Typing in any of these twelve boxes marks the contact lens card as open. Not every box
        ' that Button7 clears is on this list.
        NuovaLACAperta = 1
    End Sub

    Private Sub TextBox74_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox74.TextChanged, TextBox75.TextChanged
        ' Either solution box marks a solution entry as open in the same way.
        NuovaLiquidoAperta = 1
    End Sub
End Class
