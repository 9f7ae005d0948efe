' Handles client-card actions for glasses, visits, privacy consent and frame lookup, all through
' the shared objConnection, which each method opens if it is closed. The two deletion routines run
' their DELETE statements first, then close and reopen the connection to write a log row into
' Operazioni carrying the date, the hour:minute, the client name and the user from
' Principale.TextBox6. For privacy, Button25 chooses between the saved-signature path
' (stampapraivacy2 then salvaprivacy) and the plain path (stampapraivacy, then an optional
' salvaprivacy), and CheckBox11 shows whether any Privacy row exists. TextBox19 starts a frame
' lookup by barcode as the user types, or by internal code when Enter is pressed.
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the glasses entry selected in ComboBox1, whose ID comes from IDocchiale at the same
    ''' index, together with its frame and both lens rows, and then logs the deletion.
    ''' </summary>
    Private Sub eliminaocchiali()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As Common.DbCommand
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim cmd1 As Common.DbCommand
        Dim dataAdapter1 As OleDb.OleDbDataAdapter
        Dim cmd2 As Common.DbCommand
        Dim dataAdapter2 As OleDb.OleDbDataAdapter
        Dim cmd3 As Common.DbCommand
        Dim dataAdapter3 As OleDb.OleDbDataAdapter
        Dim drLettore As Common.DbDataReader
        Dim idmontatura
        Dim strSql As String
        ' The frame ID has to be read before the Occhiali row is deleted, because that row is the
        ' only link to the Montature row.
        strSql = "SELECT Montatura FROM Occhiali WHERE ID=" & IDocchiale(ComboBox1.SelectedIndex)
        cmd = NuovoComando(objConnection, strSql)
        drLettore = cmd.ExecuteReader
        drLettore.Read()
        idmontatura = drLettore(0)
        drLettore.Close()
        strSql = "DELETE FROM Montature WHERE ID=" & idmontatura
        cmd1 = NuovoComando(objConnection, strSql)
        ' ExecuteScalar only serves to run the DELETE here; a statement with no result set gives
        ' Nothing, so nothing is read back.
        dataAdapter = cmd1.ExecuteScalar
        strSql = "DELETE FROM LentiOcchialiDX WHERE Occhiale=" & IDocchiale(ComboBox1.SelectedIndex)
        cmd2 = NuovoComando(objConnection, strSql)
        dataAdapter1 = cmd2.ExecuteScalar
        strSql = "DELETE FROM LentiOcchialiSX WHERE Occhiale=" & IDocchiale(ComboBox1.SelectedIndex)
        cmd3 = NuovoComando(objConnection, strSql)
        dataAdapter2 = cmd3.ExecuteScalar
        ' The Occhiali row goes last, after every row that refers to it by ID or by Occhiale.
        strSql = "DELETE FROM Occhiali WHERE ID=" & IDocchiale(ComboBox1.SelectedIndex)
        cmd3 = NuovoComando(objConnection, strSql)
        dataAdapter3 = cmd3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim user As String
        user = Principale.TextBox6.Text
        ' Single quotes are doubled so the values can sit inside quoted SQL literals. TextBox1 and
        ' TextBox2 are changed in place for this, which is why the change is undone after the
        ' insert.
        user = user.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' Only Data is a parameter; Ora is built from the hour and minute with no padding, so 9:05
        ' is stored as "9:5".
        strSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','Eliminato L''occhiale " & ComboBox1.SelectedItem.ToString.Replace("'", "''") & ", del Cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & user & "');"
        cmd3 = NuovoComando(objConnection, strSql)
        cmd3.Parameters.AddWithValue("?", Now.Date)
        dataAdapter3 = cmd3.ExecuteScalar
        ' Undoes the quote doubling on screen. "D'Amico" became "D''Amico" for the SQL and is
        ' shown as "D'Amico" again.
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("I dati degli occhiali sono stati Eliminati.")
    End Sub

    ''' <summary>
    ''' After the user confirms, deletes the visit and its expiry, syncs the client only when the
    ''' status label reads exactly "Rete On Line ON", and then reloads the visit list. The deletions
    ''' come before riempivisita because they still use IDvisita and the selection in ComboBox2.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        If MsgBox("Eliminare definitivamente i dati" & Chr(13) & "della visita del " & ComboBox2.Text & Chr(13) & "del cliente " & TextBox1.Text & " " & TextBox2.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call Principale.Audio("Canc")
            eliminavisita()
            eliminascadenzavisita()
            If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then Call SincronizzaAOL.ModClienteAOL(ID)
            Panel19.Enabled = True
            riempivisita()
            disabilitacampivisita()
            Button1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Deletes the Visite row identified by IDvisita, then writes an Operazioni entry with the same
    ''' quote handling and time format as eliminaocchiali.
    ''' </summary>
    Private Sub eliminavisita()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As Common.DbCommand
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim cmd1 As Common.DbCommand
        Dim dataAdapter1 As OleDb.OleDbDataAdapter
        Dim strSql As String
        strSql = "DELETE FROM Visite WHERE ID=" & IDvisita
        cmd = NuovoComando(objConnection, strSql)
        dataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim user As String
        user = Principale.TextBox6.Text
        user = user.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' ComboBox2 must still have a selected item here, since its text goes into the log
        ' message.
        strSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','Eliminato la visita in data " & ComboBox2.SelectedItem.ToString.Replace("'", "''") & ", del Cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & user & "');"
        cmd1 = NuovoComando(objConnection, strSql)
        cmd1.Parameters.AddWithValue("?", Now.Date)
        dataAdapter1 = cmd1.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("I dati della visita sono stati Eliminati.")
    End Sub


    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click

    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click

    End Sub

    ''' <summary>
    ''' Closing the default instance first makes the next reference build a new one, so the mail
    ''' form always opens fresh as a child of Principale.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Call Principale.Audio("Click")
        ScriviMail.Close()
        ScriviMail.MdiParent = Principale
        ScriviMail.Show()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub


    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Call Principale.Audio("Click")
        Stampavisite.Close()
        Stampavisite.MdiParent = Principale
        Stampavisite.Show()
    End Sub


    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Call Principale.Audio("Click")
        ' The CType gives both branches of If the type Form, so Apri gets the remote print form
        ' when Remota is true and the local one otherwise.
        Apri(Function() If(Remota, CType(zStampaSchedaCliente, Form), StampaSchedaCliente))
    End Sub
    ''' <summary>
    ''' Shows a preview of PrintDocument1, the consent printed without a saved signature. It first
    ''' warns when DatiFatture is empty, because the page header is read from that table.
    ''' </summary>
    Private Sub stampapraivacy()
        ' With Resume Next a failing statement is skipped. If the count cannot be read, totale
        ' stays 0 and the missing-header warning still appears.
        On Error Resume Next
        Dim referenza As String
        Dim cmd As Common.DbCommand
        Dim data As Common.DbDataReader
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim totale As Integer
        Dim cmd2 As Common.DbCommand = objConnection.CreateCommand()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection
        Dim strSql As String
        strSql = "SELECT count(*) FROM DatiFatture"
        cmd = NuovoComando(objConnection, strSql)
        data = cmd.ExecuteReader
        data.Read()
        totale = data(0)
        data.Close()
        If totale = 0 Then
            MsgBox("Non sono ancora stati inseriti" & Chr(13) & "i propri dati di intestazione!" & Chr(13) & Chr(13) & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' A new preview dialog is made on each call, then aimed at the printer named in
        ' Principale.TextBox8 when that box is not empty.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same steps as stampapraivacy, except that it previews PrintDocument4, which Button25 uses
    ''' when a saved signature is chosen.
    ''' </summary>
    Private Sub stampapraivacy2()
        On Error Resume Next
        Dim referenza As String
        Dim cmd As Common.DbCommand
        Dim data As Common.DbDataReader
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim totale As Integer
        Dim cmd2 As Common.DbCommand = objConnection.CreateCommand()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection
        Dim strSql As String
        strSql = "SELECT count(*) FROM DatiFatture"
        cmd = NuovoComando(objConnection, strSql)
        data = cmd.ExecuteReader
        data.Read()
        totale = data(0)
        data.Close()
        If totale = 0 Then
            MsgBox("Non sono ancora stati inseriti" & Chr(13) & "i propri dati di intestazione!" & Chr(13) & Chr(13) & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument4

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Draws the consent page: the background image from ArcImg scaled to 800x1000, a header from
    ''' the first DatiFatture row, the client name twice, and a date at y=550.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim fnont As New Font("Arial", 10)
        Dim cmd As Common.DbCommand = objConnection.CreateCommand()
        Dim fontcopyr, fontcopyr2 As Font
        Dim immagine As String
        Dim totale As Integer

        Dim smin As String = ""
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection
        ' The background is drawn first so everything after it is printed on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)
        Dim mystring As String = ""

        fontcopyr = New Font("Arial", 9, FontStyle.Bold)
        fontcopyr2 = New Font("Arial", 9, FontStyle.Bold)
        Dim sql As String = "Select * FROM DatiFatture"
        Dim cmd1 As Common.DbCommand = NuovoComando(objConnection, sql)
        Dim data As Common.DbDataReader = cmd1.ExecuteReader
        data.Read()
        ' Column 10 holds a logo file path. When the file exists, the logo goes at the left and
        ' the header text moves right to x=270; otherwise the text starts at x=60.
        immagine = data(10)
        If System.IO.File.Exists(immagine) Then
            e.Graphics.DrawImage(Image.FromFile(immagine), 60, 20, 200, 100)
            mystring = data(1).ToString
            e.Graphics.DrawString(mystring, fontcopyr, Brushes.Black, 270, 20)
            ' DatiFatture columns are read by position: 1 name, 2 and 3 street and number, 4 to 6
            ' postcode and places, 7 and 8 tax codes, and 9 an optional registration number
            ' printed only when not empty.
            mystring = data(2).ToString & "   N° " & data(3).ToString
            e.Graphics.DrawString(mystring, fontcopyr, Brushes.Black, 270, 40)
            mystring = "CAP " & data(4).ToString & " - " & data(5).ToString & " - " & data(6).ToString
            e.Graphics.DrawString(mystring, fontcopyr, Brushes.Black, 270, 60)
            mystring = "Piva " & data(7).ToString & " - CF " & data(8).ToString
            e.Graphics.DrawString(mystring, fontcopyr, Brushes.Black, 270, 80)
            If data(9).ToString <> "" Then
                mystring = "Reg. Sanità N° " & data(9).ToString
                e.Graphics.DrawString(mystring, fontcopyr, Brushes.Black, 270, 100)
            End If
        Else
            mystring = data(1).ToString
            e.Graphics.DrawString(mystring, fontcopyr2, Brushes.Black, 60, 20)
            mystring = data(2).ToString & "   N° " & data(3).ToString
            e.Graphics.DrawString(mystring, fontcopyr2, Brushes.Black, 60, 40)
            mystring = "CAP " & data(4).ToString & " - " & data(5).ToString & " - " & data(6).ToString
            e.Graphics.DrawString(mystring, fontcopyr2, Brushes.Black, 60, 60)
            mystring = "Piva " & data(7).ToString & " - CF " & data(8).ToString
            e.Graphics.DrawString(mystring, fontcopyr2, Brushes.Black, 60, 80)
            If data(9).ToString <> "" Then
                mystring = "Reg. Sanità N° " & data(9).ToString
                e.Graphics.DrawString(mystring, fontcopyr2, Brushes.Black, 60, 100)
            End If
        End If
        data.Close()

        e.Graphics.DrawString("Sig. " & TextBox2.Text & " " & TextBox1.Text, fnont, Brushes.Black, 540, 120)

        e.Graphics.DrawString("Egr. Sig. " & TextBox2.Text & " " & TextBox1.Text, fnont, Brushes.Black, 60, 210)
        sql = "SELECT Count(*) FROM Privacy WHERE Cliente=" & ID & ""
        Dim cmd3 As Common.DbCommand = NuovoComando(objConnection, sql)
        Dim data1 As Common.DbDataReader = cmd3.ExecuteReader
        data1.Read()
        totale = data1(0)
        data1.Close()
        ' With no Privacy row the print date is today's, built without padding, so day 5 of month
        ' 3 prints as "5/3/" followed by the year. smin is empty, so a single space comes first.
        If totale = 0 Then
            e.Graphics.DrawString(smin & " " & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year, fnont, Brushes.Black, 60, 550)
        Else
            ' A client can have several Privacy rows. With no ORDER BY, whichever row the reader
            ' returns first is printed, cut to the first ten characters of its text form.
            sql = "SELECT Data FROM Privacy WHERE Cliente=" & ID & ""
            Dim cmd4 As Common.DbCommand = NuovoComando(objConnection, sql)
            Dim data4 As Common.DbDataReader = cmd4.ExecuteReader
            data4.Read()
            e.Graphics.DrawString(smin & " " & data4(0).ToString.Substring(0, 10), fnont, Brushes.Black, 60, 550)
            data4.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Picks the consent flow. A saved signature that has not expired lets the consent be printed
    ''' and recorded without asking whether consent was given.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Call Principale.Audio("Click")

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As Common.DbCommand
        Dim drLettore As Common.DbDataReader
        Dim strSql As String
        Dim QuantitaFirma As Integer
        ' Only signatures with DataScadenza today or later count; FirmaFacile keeps them in the
        ' Access file on both storages.
        QuantitaFirma = LeggiValore(ConnessioneAccess(), "SELECT count(*) FROM FirmaFacile WHERE IDCliente=@p0 AND DataScadenza>=@p1", ID, Date.Today)
        ' UsaFirmaFacile is set only when a valid signature exists. Otherwise it keeps its earlier
        ' value, which then decides the branch below.
        If QuantitaFirma > 0 Then
            If MsgBox("Vuoi usare la Firma Salvata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                UsaFirmaFacile = True
            Else
                UsaFirmaFacile = False
            End If
        End If

        ' The saved-signature path always records a new Privacy row, even when CheckBox11 is
        ' already checked.
        If UsaFirmaFacile = True Then
            stampapraivacy2()
            salvaprivacy()
        Else
            ' If consent is already on record, the form is only reprinted on request and nothing
            ' new is saved.
            If CheckBox11.Checked = True Then
                If MsgBox("Il Cliente ha già avuto il consenso informativo." & Chr(13) & "Stampare un nuovo consenso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    stampapraivacy()
                End If
            Else
                ' For a client with no consent, the form is printed first and a Privacy row is
                ' saved only if the user confirms that consent was given.
                stampapraivacy()
                If MsgBox("Consenso privacy prestato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    salvaprivacy()
                Else
                    MsgBox("Non è stato salvato nessun dato relativo alla privacy.", MsgBoxStyle.Information)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Records today's date as a consent for client ID and ticks CheckBox11. Its colour is not
    ''' changed; only cotrolloprivacy sets that.
    ''' </summary>
    Private Sub salvaprivacy()
        Dim cmd As Common.DbCommand
        Dim cmd1 As Common.DbCommand = objConnection.CreateCommand()
        Dim data As OleDb.OleDbDataAdapter
        Dim data1 As Date
        Dim cur As Date = Date.Today
        data1 = cur.Date
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd1.Connection = objConnection
        Dim strSql As String
        ' A new row is inserted every time, so a client can end up with several Privacy rows.
        strSql = "INSERT INTO Privacy (Cliente,Data) Values (" & ID & ",?)"
        cmd = NuovoComando(objConnection, strSql)
        ' The date goes in as a parameter, while the client ID is joined into the SQL text.
        cmd.Parameters.AddWithValue("?", data1)
        data = cmd.ExecuteScalar
        ' This only opens the connection if it is closed, so salvaprivacy leaves the connection
        ' open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CheckBox11.Checked = True
    End Sub
    ''' <summary>
    ''' Syncs CheckBox11 with the Privacy table: any row for client ID ticks it and turns it green;
    ''' no row clears it and turns it red. Like salvaprivacy, it leaves the connection open.
    ''' </summary>
    Private Sub cotrolloprivacy()
        Dim cmd As Common.DbCommand
        Dim cmd1 As Common.DbCommand = objConnection.CreateCommand()
        Dim data As Common.DbDataReader
        Dim totale As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd1.Connection = objConnection
        Dim strSql As String
        strSql = "SELECT Count(*) FROM Privacy WHERE Cliente=" & ID & ""
        cmd = NuovoComando(objConnection, strSql)
        data = cmd.ExecuteReader
        data.Read()
        totale = data(0)
        data.Close()
        If totale > 0 Then
            CheckBox11.Checked = True
            CheckBox11.BackColor = Color.Green
        Else
            CheckBox11.Checked = False
            CheckBox11.BackColor = Color.Red
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
    End Sub


    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        ' Enter (character 13) starts the internal-code lookup, but only in RadioButton6 mode and
        ' with some text typed.
        If Asc(e.KeyChar) = 13 AndAlso RadioButton6.Checked AndAlso TextBox19.Text.Length > 0 Then
            riempicampidamerce2()
        End If
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        RicercaMontatura()
    End Sub
    ''' <summary>
    ''' Runs on every keystroke. It searches only in RadioButton5 mode, when CaricoOcchialiDaScheda
    ''' is 0 and the text is a 12-character code that passes the UPC check or a 13-character code
    ''' that passes the EAN check.
    ''' </summary>
    Private Sub RicercaMontatura()
        ' And binds tighter than Or, so the middle test reads as (12 and UPC) or (13 and EAN). And
        ' and Or do not short-circuit, so both check functions run whatever the length.
        If RadioButton5.Checked AndAlso (TextBox19.Text.Length = 12 And controllaseUPC(TextBox19.Text) = 1 Or TextBox19.Text.Length = 13 And controllaseEAN(TextBox19.Text) = 1) AndAlso CaricoOcchialiDaScheda = 0 Then
            ' RadioButton8 selects the Merce source; otherwise the price lists are searched.
            If RadioButton8.Checked = True Then
                riempicampidamerce()
            Else
                riempicampidalistini()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up TextBox19 as a Merce CODINT. It counts matches first so a missing code gives a
    ''' message instead of a failed read, then copies one row into TextBox11 to TextBox17.
    ''' </summary>
    Private Sub riempicampidamerce2()
        On Error GoTo Err_Handler

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim drLettore As Common.DbDataReader
        Dim cmd As Common.DbCommand
        Dim strSql As String
        Dim esiste
        strSql = "SELECT count(*) FROM Merce WHERE CODINT=?"
        cmd = NuovoComando(objConnection, strSql)
        cmd.Parameters.AddWithValue("@CODINT", TextBox19.Text)
        drLettore = cmd.ExecuteReader
        drLettore.Read()
        esiste = drLettore(0)
        drLettore.Close()
        ' esiste is untyped, so the comparison with 0 uses the run-time value of the count.
        If esiste > 0 Then
            strSql = "SELECT * FROM Merce WHERE CODINT=?"
            Dim cmd1 As Common.DbCommand = NuovoComando(objConnection, strSql)
            cmd1.Parameters.AddWithValue("@CODINT", TextBox19.Text)
            Dim drLettore1 As Common.DbDataReader = cmd1.ExecuteReader

            drLettore1.Read()
            ' Merce columns are taken by position, in the order 17, 7, 3, 5, 10, 11, 6, one per
            ' box from TextBox11 to TextBox17.
            TextBox11.Text = drLettore1(17).ToString
            TextBox12.Text = drLettore1(7).ToString
            TextBox13.Text = drLettore1(3).ToString
            TextBox14.Text = drLettore1(5).ToString
            TextBox15.Text = drLettore1(10).ToString
            TextBox16.Text = drLettore1(11).ToString
            TextBox17.Text = drLettore1(6).ToString
            drLettore1.Close()
        Else
            MsgBox("Merce non presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Normal runs also reach this label, with Err.Number at 0, so nothing is shown. After an error the
' jump skips the connection close above, leaving the connection open.
Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the startup folder, with an unpadded
            ' date and time, the error number, Erl and the description.
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
        Exit Sub
    End Sub
End Class
