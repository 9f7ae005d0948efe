' Lists electronic invoices in DataGridView23 and acts on the selected row: mark it generated or
' signed, write its stored XML to a folder, or send its signed file by PEC. The list comes from
' FattureElettroniche joined with FattureElettronicheIntestazioneSalvaCC, filtered by the form's
' checkboxes and text boxes. riempiGRIGLIAfatture fixes the grid's column layout. CellClick,
' ImpostaGenerata and Button53 then read cells by column index, so the three must agree on it.
' Database work goes through the shared objConnection, which is opened whenever it is found
' closed. filtroanno fills the year list that the year filter of the grid query reads.
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.IO
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Grid whose column indexes 0 to 17 are assigned one by one in riempiGRIGLIAfatture and read
    ''' back by index elsewhere in the form.
    ''' </summary>
    Friend WithEvents DataGridView23 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox52 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox53 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Numbering value used by the numbering filter of both filtroanno and riempiGRIGLIAfatture
    ''' when CheckBox53 is checked.
    ''' </summary>
    Friend WithEvents ComboBox69 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Year list filled by filtroanno, newest first; its selected item becomes the ANNO condition
    ''' when CheckBox52 is checked.
    ''' </summary>
    Friend WithEvents ComboBox70 As System.Windows.Forms.ComboBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    ''' <summary>
    ''' Reloads ComboBox70 with the distinct years in FattureElettroniche, limited to ComboBox69's
    ''' numbering when CheckBox53 is checked. It first counts the distinct years and then reads
    ''' exactly that many rows from a second query with the same filter.
    ''' </summary>
    Private Sub filtroanno()
        ComboBox70.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCommand As OleDbCommand
        Dim ObjReader As OleDbDataReader

        Dim ConteggioGeneriche As Integer

        Dim Condizione As String = ""

        If CheckBox53.Checked = True Then
            ' The distinct years sit in a subquery so that count(*) returns the number of years,
            ' not the number of invoices.
            Condizione = "SELECT count(*) FROM (SELECT distinct(Anno) FROM FattureElettroniche WHERE Numerazione = ?)"
        Else
            Condizione = "SELECT count(*) FROM (SELECT distinct(Anno) FROM FattureElettroniche)"
        End If

        objCommand = New OleDbCommand(Condizione, objConnection)
        ' OleDb parameters are bound by position, so this single value fills the one "?" in the
        ' query.
        If CheckBox53.Checked = True Then objCommand.Parameters.AddWithValue("?", ComboBox69.Text)
        ObjReader = objCommand.ExecuteReader()
        ObjReader.Read()

        ' The count reader is closed before the list query runs, so only one reader is open on the
        ' connection at a time.
        ConteggioGeneriche = ObjReader.Item(0)
        ObjReader.Close()

        ' With no matching years the list stays empty and nothing is selected.
        If ConteggioGeneriche <> 0 Then


            If CheckBox53.Checked = True Then
                Condizione = "SELECT distinct(Anno) FROM FattureElettroniche WHERE Numerazione = ?" & " ORDER BY ANNO DESC"
            Else
                Condizione = "SELECT distinct(Anno) FROM FattureElettroniche ORDER BY ANNO DESC"
            End If

            Dim objComm As OleDbCommand = New OleDbCommand(Condizione, objConnection)
            If CheckBox53.Checked = True Then objComm.Parameters.AddWithValue("?", ComboBox69.Text)
            Dim ObjRead As OleDbDataReader = objComm.ExecuteReader()
            ' The loop runs as many times as the count query reported, so it relies on the second
            ' query returning the same number of rows.
            For g = 0 To ConteggioGeneriche - 1
                ObjRead.Read()
                ComboBox70.Items.Add(ObjRead.Item(0).ToString())
            Next
            ObjRead.Close()
            Try
                ' SelectionStart, the caret position in the edit text, is used here as an item
                ' index. An index outside the list throws, and the exception is swallowed, leaving
                ' the list with no selection.
                ComboBox70.SelectedIndex = ComboBox70.SelectionStart
            Catch ex As Exception
            End Try
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The year list is rebuilt only while the numbering filter is on, so its years always belong
    ''' to the chosen numbering.
    ''' </summary>
    Private Sub ComboBox69_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox69.SelectedIndexChanged
        If CheckBox53.Checked = True Then
            filtroanno()
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the box does not reload the list; the years of the last numbering stay until
    ''' filtroanno runs again.
    ''' </summary>
    Private Sub CheckBox53_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox53.CheckedChanged
        If CheckBox53.Checked = True Then
            filtroanno()
        End If
    End Sub

    Private Sub Button59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button59.Click
        riempiGRIGLIAfatture()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the filters. Each of nine conditions starts as "1", an always-true
    ''' term, so the chain of ANDs stays valid for any mix of active filters. For example, with only
    ''' CheckBox64 checked the clause becomes " WHERE 1 AND 1 ... AND Archiviata='SI'". A count
    ''' query sets how many rows the fill loop reads.
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        DataGridView23.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCommand As OleDbCommand
        Dim ObjReader As OleDbDataReader
        Dim objCommand2 As OleDbCommand
        Dim ObjReader2 As OleDbDataReader
        Dim objCommand3 As OleDbCommand
        Dim ObjReader3 As OleDbDataReader

        Dim Condizione As String
        Dim Data As String

        Dim condizionetotale As String

        Dim Condizione1 As String = "1"
        Dim Condizione2 As String = "1"
        Dim Condizione3 As String = "1"
        Dim Condizione4 As String = "1"
        Dim Condizione5 As String = "1"
        Dim Condizione6 As String = "1"
        Dim Condizione7 As String = "1"
        Dim Condizione8 As String = "1"
        Dim Condizione9 As String = "1"

        If CheckBox52.Checked = True Then
            ' The year is concatenated without quotes, so ANNO is compared as a number.
            Condizione1 = " ANNO=" & ComboBox70.SelectedItem & " "
        End If
        ' An empty or missing selection (Nothing equals "" in a VB comparison) drops the year
        ' filter even when CheckBox52 is checked.
        If ComboBox70.SelectedItem = "" Then Condizione1 = "1"

        If CheckBox53.Checked = True Then
            ' Doubling single quotes keeps the chosen value inside the SQL string literal; the
            ' text filters below do the same.
            Condizione2 = " Numerazione='" & Replace(CStr(ComboBox69.SelectedItem), "'", "''") & "' "
        End If

        Condizione = " WHERE " & Condizione1 & " AND " & Condizione2 & " "

        If CheckBox58.Checked = True Then
            Condizione3 = " FattureElettronicheIntestazioneSalvaCC.CognomeCC='" & TextBox358.Text.Replace("'", "''") & "' "
        End If

        If CheckBox59.Checked = True Then
            Condizione4 = " FattureElettronicheIntestazioneSalvaCC.NomeCC='" & TextBox359.Text.Replace("'", "''") & "' "
        End If

        If CheckBox60.Checked = True Then
            Condizione5 = " FattureElettronicheIntestazioneSalvaCC.DenominazioneCC='" & TextBox360.Text.Replace("'", "''") & "' "
        End If

        If CheckBox63.Checked = True Then
            Condizione6 = " FattureElettronicheIntestazioneSalvaCC.CodiceFicaleCC='" & TextBox363.Text.Replace("'", "''") & "' "
        End If

        If CheckBox62.Checked = True Then
            Condizione7 = " FattureElettronicheIntestazioneSalvaCC.IDCodiceCC='" & TextBox362.Text.Replace("'", "''") & "' "
        End If

        If CheckBox61.Checked = True Then
            ' The date filter matches the separate Giorno, Mese and Anno columns. If the year
            ' filter is also on, both Anno terms must hold, so different years give no rows.
            Data = " (Giorno=" & DateTimePicker21.Value.Day & " AND Mese=" & DateTimePicker21.Value.Month & " AND Anno=" & DateTimePicker21.Value.Year & ") "
            Condizione8 = Data
        End If

        If CheckBox64.Checked = True Then
            Condizione9 = " Archiviata='SI' "
        End If

        condizionetotale = Condizione & " AND " & Condizione3 & " AND " & Condizione4 & " AND " & Condizione5 & " AND " & Condizione6 & " AND " & Condizione7 & " AND " & Condizione8 & " AND " & Condizione9 & " "

        ' The count uses the same join and the same conditions as the data query, so Conteggio is
        ' the number of rows that query will return.
        objCommand = New OleDbCommand("SELECT Count(*) FROM (" & "FattureElettroniche INNER JOIN FattureElettronicheIntestazioneSalvaCC ON FattureElettroniche.ID=FattureElettronicheIntestazioneSalvaCC.ID" & ") " & condizionetotale, objConnection)
        ObjReader = objCommand.ExecuteReader()
        ObjReader.Read()

        Dim Conteggio As Integer = ObjReader.Item(0)
        ObjReader.Close()
        If Conteggio > 0 Then
            ' SELECT * over the join returns FattureElettroniche's columns followed by the CC
            ' table's, and the grid mapping below addresses them by ordinal.
            objCommand = New OleDbCommand("SELECT * FROM (" & "FattureElettroniche INNER JOIN FattureElettronicheIntestazioneSalvaCC ON FattureElettroniche.ID=FattureElettronicheIntestazioneSalvaCC.ID" & ")" & condizionetotale, objConnection)
            ObjReader = objCommand.ExecuteReader()


            For i As Integer = 0 To Conteggio - 1
                ObjReader.Read()
                ' The grid was cleared at the start, so the row just added always has index i.
                DataGridView23.Rows.Add(1)
                DataGridView23.Item(0, i).Value = ObjReader.Item(0)
                DataGridView23.Item(1, i).Value = ObjReader.Item(1)
                DataGridView23.Item(2, i).Value = ObjReader.Item(2)
                ' Column 3 joins ordinals 5, 4 and 3 with slashes, in reverse of their stored
                ' order.
                DataGridView23.Item(3, i).Value = ObjReader.Item(5) & "/" & ObjReader.Item(4) & "/" & ObjReader.Item(3)
                DataGridView23.Item(4, i).Value = ObjReader.Item(6)
                ' Columns 5 and 9 are not filled from this reader; they come from the two per-row
                ' queries further down.
                DataGridView23.Item(6, i).Value = ObjReader.Item(11)
                DataGridView23.Item(7, i).Value = ObjReader.Item(7)
                DataGridView23.Item(8, i).Value = ObjReader.Item(8)
                DataGridView23.Item(10, i).Value = ObjReader.Item(9)
                DataGridView23.Item(11, i).Value = ObjReader.Item(10)
                DataGridView23.Item(12, i).Value = ObjReader.Item(12)
                DataGridView23.Item(13, i).Value = ObjReader.Item(13)
                DataGridView23.Item(14, i).Value = ObjReader.Item(14)
                DataGridView23.Item(15, i).Value = ObjReader.Item(15)
                ' The signed-file cell turns red when no file of that name is in
                ' PercorsoDati\ArchivioFtPA\File, and green-yellow when it is. An empty name
                ' points at the folder itself, and File.Exists is False for a directory, so the
                ' cell is red.
                If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\File\" & ObjReader.Item(15)) = False Then
                    DataGridView23.Item(15, i).Style.BackColor = Color.Red
                Else
                    DataGridView23.Item(15, i).Style.BackColor = Color.GreenYellow
                End If
                DataGridView23.Item(16, i).Value = ObjReader.Item(16)

                ' Rows whose column 16 is "Esterna" skip the check date and show " --- " in column
                ' 17.
                If ObjReader.Item(16) <> "Esterna" Then
                    ' The stored value "100000000" marks a check that never happened and is shown
                    ' in red.
                    If ObjReader.Item(17).ToString() = "100000000" Then
                        DataGridView23.Item(17, i).Value = "mai verificato"
                        DataGridView23.Item(17, i).Style.BackColor = Color.Red
                    Else

                        ' The value is read as one leading character followed by four year digits,
                        ' two month digits and two day digits. Substrings 7, 5 and 1 rebuild it as
                        ' day/month/year, which CDate parses using the current culture.
                        Dim DataPECvalid As Date = CDate(ObjReader.Item(17).ToString().Substring(7, 2) & "/" & ObjReader.Item(17).ToString().Substring(5, 2) & "/" & ObjReader.Item(17).ToString().Substring(1, 4))

                        DataGridView23.Item(17, i).Value = ObjReader.Item(17).ToString().Substring(7, 2) & "/" & ObjReader.Item(17).ToString().Substring(5, 2) & "/" & ObjReader.Item(17).ToString().Substring(1, 4)
                        ' A check older than six months before today is flagged red; anything more
                        ' recent is green-yellow.
                        If DataPECvalid < Date.Today.AddMonths(-6) Then
                            DataGridView23.Item(17, i).Style.BackColor = Color.Red
                        Else
                            DataGridView23.Item(17, i).Style.BackColor = Color.GreenYellow
                        End If

                    End If
                Else : DataGridView23.Item(17, i).Value = " --- "
                End If


                ' Looks up the invoice's IDCodice in the DT table by the row's ID (ordinal 0) and
                ' reads only the first match into column 9.
                objCommand2 = New OleDbCommand("SELECT IDCodice FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=" & ObjReader.Item(0), objConnection)
                ObjReader2 = objCommand2.ExecuteReader()
                ObjReader2.Read()
                DataGridView23.Item(9, i).Value = ObjReader2.Item(0)
                ObjReader2.Close()

                ' A separate lookup on the CC table builds the display name shown in column 5.
                objCommand3 = New OleDbCommand("SELECT IDCodiceCC,PGCC,DenominazioneCC,NomeCC,CognomeCC FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=" & ObjReader.Item(0), objConnection)
                ObjReader3 = objCommand3.ExecuteReader()
                ObjReader3.Read()
                ' When PGCC is "SI", column 5 shows the code plus the denomination; otherwise it
                ' shows the code, first name and surname separated by spaces.
                If ObjReader3.Item(1) = "SI" Then
                    DataGridView23.Item(5, i).Value = ObjReader3.Item(0) & " " & ObjReader3.Item(2)
                Else
                    DataGridView23.Item(5, i).Value = ObjReader3.Item(0) & " " & ObjReader3.Item(3) & " " & ObjReader3.Item(4)
                End If
                ObjReader3.Close()

            Next
            ObjReader.Close()
        End If


        ' The label counts the rows actually in the grid, which after the loop equals Conteggio.
        Label427.Text = "Elementi trovati : " & DataGridView23.RowCount.ToString()
    End Sub

    ''' <summary>
    ''' Keeps the selected item in step with typed text; any exception from the assignment is
    ''' ignored. ComboBox2, 3 and 6 to 9 below repeat the same pattern.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Try
            ComboBox1.SelectedItem = ComboBox1.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        Try
            ComboBox2.SelectedItem = ComboBox2.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.TextChanged
        Try
            ComboBox3.SelectedItem = ComboBox3.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.TextChanged
        Try
            ComboBox6.SelectedItem = ComboBox6.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        Try
            ComboBox7.SelectedItem = ComboBox7.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        Try
            ComboBox8.SelectedItem = ComboBox8.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.TextChanged
        Try
            ComboBox9.SelectedItem = ComboBox9.Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends one message with the file at Allegato attached, through the SMTP server and port of the
    ''' PEC settings (TextBox347, TextBox348).
    ''' </summary>
    Public Function SendEmailPEC(ByVal Username As String, ByVal Password As String, ByVal MailTo As String, ByVal MailSubject As String, ByVal MailBody As String, ByVal MailFormat As MailFormat, ByVal Allegato As String) As Boolean
        ' The MailFormat argument is not passed on; InviaPEC always sends a plain-text body.
        ' Server and port are passed as the raw text of the settings boxes.
        Return InviaPEC(TextBox347.Text, TextBox348.Text, Username, Password, MailTo, MailSubject, MailBody, Allegato)
    End Function

    ''' <summary>
    ''' Sends one message with the file at Allegato attached, through System.Web.Mail's CDO
    ''' configuration fields. On success it returns True; any failure is rethrown to the caller
    ''' rather than returned as False. zFatturePA sends its PEC through it as well.
    ''' </summary>
    Public Shared Function InviaPEC(ByVal Server As String, ByVal Porta As String, ByVal Username As String, ByVal Password As String, ByVal MailTo As String, ByVal MailSubject As String, ByVal MailBody As String, ByVal Allegato As String) As Boolean
        Try
            Dim objMail As New MailMessage()
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserver", Server)
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", Porta)
            ' In CDO, sendusing 2 sends through a network SMTP server, and smtpauthenticate 1
            ' selects basic authentication with the user name and password below.
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusing", "2")
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1")
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", Username)
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", Password)
            objMail.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpusessl", "true")

            ' The login name is also the sender address, so the PEC user name must be a full
            ' mailbox address.
            objMail.From = Username
            objMail.To = MailTo
            objMail.Subject = MailSubject
            objMail.BodyFormat = System.Web.Mail.MailFormat.Text
            objMail.Body = MailBody

            ' The attachment is built from a file path, so a missing file raises an exception here
            ' and the message is never sent.
            Dim ObjAtt As New MailAttachment(Allegato)
            objMail.Attachments.Add(ObjAtt)

            ' SmtpServer is shared for the whole process, so this host also applies to any later
            ' SmtpMail.Send. The port comes from the smtpserverport field above (Mono takes no
            ' host:port here).
            SmtpMail.SmtpServer = Server
            SmtpMail.Send(objMail)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the selected invoice's signed file to the PEC recipient. Several checks come first:
    ''' the Principale module flag must be "SI", user name, password and recipient must be filled
    ''' in, the recipient must contain "@", and the row must name a signed file. On success the
    ''' invoice is marked as transmitted.
    ''' </summary>
    Private Sub Button53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button53.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        If TextBox342.Text <> "" And TextBox343.Text <> "" And TextBox341.Text <> "" And TextBox341.Text.Contains("@") = True Then
            ' Column 15 is the signed-file name that riempiGRIGLIAfatture colored by whether the
            ' file exists.
            If DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value <> "" Then
                ' ID, number and date in the prompt come from TextBox344 to 346, which CellClick
                ' fills from the selected row.
                If MsgBox("Spedire la Fattura ID:" & TextBox344.Text & " N°" & TextBox345.Text & " Data:" & TextBox346.Text & " All'indirizzo di PEC " & TextBox341.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Column 15 holds the name of the signed file, kept in the archive's File folder.
                    If SendEmailPEC(TextBox342.Text, TextBox343.Text, TextBox341.Text, "Fatturazione Elettronica XML", "", System.Web.Mail.MailFormat.Text, Principale.PercorsoDati & "\ArchivioFtPA\File\" & DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value) = True Then
                        ImpostaTrasmessa("SI")
                        MsgBox("PEC Inviata Correttamente.", MsgBoxStyle.Information)
                    Else
                        MsgBox("ERRORE! PEC NON Inviata.", MsgBoxStyle.Critical)
                    End If
                End If
            Else
                MsgBox("Associare un file XML Firmato per poter proseguire con l'invio.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Inserire i dati relativi alla PEC", MsgBoxStyle.Exclamation)

        End If
    End Sub

    Private Sub Button68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button68.Click
        ' Fills the recipient box with a fixed PEC address.
        TextBox341.Text = "sdi01@pec.fatturapa.it"
    End Sub

    ''' <summary>
    ''' The user-name box uses its own text as a placeholder: it clears on focus and is restored on
    ''' leave when left empty.
    ''' </summary>
    Private Sub TextBox342_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox342.Enter
        If TextBox342.Text = "tuo indirizzo pec" Then TextBox342.Text = ""
    End Sub

    Private Sub TextBox342_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox342.Leave
        If TextBox342.Text = "" Then TextBox342.Text = "tuo indirizzo pec"
    End Sub

    Private Sub TextBox342_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox342.TextChanged

    End Sub
    Private Sub TextBox343_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox343.Enter
        If TextBox343.Text = "tua password pec" Then TextBox343.Text = ""
    End Sub

    Private Sub TextBox343_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox343.Leave
        If TextBox343.Text = "" Then TextBox343.Text = "tua password pec"
    End Sub

    ''' <summary>
    ''' The password box stays readable while it shows the placeholder or while CheckBox54 is
    ''' checked; any other text is masked.
    ''' </summary>
    Private Sub TextBox343_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox343.TextChanged
        If TextBox343.Text = "tua password pec" Then
            TextBox343.UseSystemPasswordChar = False
        ElseIf CheckBox54.Checked = True Then
            TextBox343.UseSystemPasswordChar = False
        Else
            TextBox343.UseSystemPasswordChar = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles masking directly, without re-checking for the placeholder as TextChanged does.
    ''' </summary>
    Private Sub CheckBox54_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox54.CheckedChanged
        If CheckBox54.Checked = True Then
            TextBox343.UseSystemPasswordChar = False
        Else : TextBox343.UseSystemPasswordChar = True
        End If
    End Sub

    ''' <summary>
    ''' Copies columns 1 to 3 of the current row into the boxes that Button53's confirmation message
    ''' reads.
    ''' </summary>
    Private Sub DataGridView23_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView23.CellClick
        TextBox344.Text = DataGridView23.Item(1, DataGridView23.CurrentRow.Index).Value
        TextBox345.Text = DataGridView23.Item(2, DataGridView23.CurrentRow.Index).Value
        TextBox346.Text = DataGridView23.Item(3, DataGridView23.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' Saves the credentials only after the same field checks that Button53 applies before sending.
    ''' </summary>
    Private Sub Button69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button69.Click
        If TextBox342.Text <> "" And TextBox343.Text <> "" And TextBox341.Text <> "" And TextBox341.Text.Contains("@") = True Then
            SaveCredenzialiPEC()
        Else
            MsgBox("Le Credenziali indicate non sono valide! Controllare le credenziali e riprovare.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' The grid is reloaded after the update so the row shows the new Generata value.
    ''' </summary>
    Private Sub Button60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button60.Click
        If MsgBox("Impostare la fattura Selezionata come GENERATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ImpostaGenerata("SI")
            riempiGRIGLIAfatture()
        End If
    End Sub

    ''' <summary>
    ''' Sets Generata for the invoice whose ID is in column 0 of the current row. For "SI" it can
    ''' first write the XML text held in column 13 to a file named by column 14, in a folder the
    ''' user picks. Declining to overwrite an existing file returns before the UPDATE, so the flag
    ''' is not changed.
    ''' </summary>
    Private Sub ImpostaGenerata(ByVal Val As String)
        ' The ID is read before any dialog opens, so later changes to the selection cannot change
        ' which invoice is updated.
        Dim IDFatt As Integer = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        If Val = "SI" Then
            If MsgBox("Generare adesso il file .xml?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                FolderBrowserDialog1.SelectedPath = Application.StartupPath
                If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If File.Exists(FolderBrowserDialog1.SelectedPath & "\" & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value) Then
                        If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' The old file must be deleted because AppendAllText appends to an
                            ' existing file instead of replacing it.
                            File.Delete(FolderBrowserDialog1.SelectedPath & "\" & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value)
                        Else
                            MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                    File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value, DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value)
                    ImpostaFattureComeGenerateXML()
                    MsgBox("File " & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value & " Generato.", MsgBoxStyle.Information)
                End If
            End If
        End If
        Dim sql As String
        Dim ObjComm As OleDbCommand
        Dim Adpt As OleDbDataAdapter
        ' Val is concatenated directly into the UPDATE; the callers in this form pass only "SI" or
        ' "NO".
        sql = "UPDATE FattureElettroniche SET Generata='" & Val & "' WHERE ID=" & IDFatt
        ObjComm = New OleDbCommand(sql, objConnection)
        Adpt = ObjComm.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Clears Generata through the same method; the XML-writing branch runs only for "SI", so no
    ''' file is written.
    ''' </summary>
    Private Sub Button61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button61.Click
        If MsgBox("Impostare la fattura Selezionata come NON GENERATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ImpostaGenerata("NO")
            riempiGRIGLIAfatture()
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected invoice as signed through ImpostaFirma, then reloads the grid to show the
    ''' change.
    ''' </summary>
    Private Sub Button62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button62.Click
        If MsgBox("Impostare la fattura Selezionata come FIRMATA?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ImpostaFirma("SI")
            riempiGRIGLIAfatture()
        End If
    End Sub
End Class
