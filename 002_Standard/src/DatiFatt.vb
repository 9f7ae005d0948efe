''' <summary>
''' Form for editing a single company-details record kept in the DatiFatture table, with a logo
''' image and the same core fields copied into DatiPreventivi, DatiOrdinazione and DatiDDT. On load
''' riempicampi reads the first row into the text boxes, and the save button runs salva and then
''' riempicampi again, so the form always shows what was stored. salva chooses INSERT or UPDATE from
''' a row count and records each save in Operazioni. The LOGO field carries the logo path between
''' picking (Button2), clearing (Button3), loading and saving. Each method opens the shared
''' connection and closes it on the normal path.
''' </summary>
Public Class DatiFatt

    ''' <summary>
    ''' The connection string is built when the form instance is created, so it uses the database
    ''' path in Principale.TextBox5 at that moment; later edits to that box do not reach this
    ''' instance.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                            & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager
    ''' <summary>
    ''' Full path of the logo file, or "" after Button3; Nothing until something sets it, which
    ''' AggiungiParametri turns into "" when saving.
    ''' </summary>
    Dim LOGO As String
    ''' <summary>
    ''' The save button starts disabled; filling the boxes in riempicampi fires the TextChanged
    ''' handlers, which enable it once the required fields are non-empty.
    ''' </summary>
    Private Sub DatiFatt_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Items.Add("LS")
        ComboBox1.Items.Add("LN")
        Button1.Enabled = False
        riempicampi()
    End Sub
    ''' <summary>
    ''' Reads columns by position, so it relies on DatiFatture's column order matching the list in
    ''' salva's INSERT: 0 ID, 1 Nome, 2 Via, 3 N, 4 CAP, 5 Citta, 6 Stato, 7 Piva, 8 CF, 9 Reg, 10
    ''' Logo, 11 Telefono, 12 Provincia, 13 Comune, 14 REAUfficio, 15 ReaNumero, 16
    ''' REAStatoLiquidazione, 17 ProgressivoInvio.
    ''' </summary>
    Private Sub riempicampi()
        ' Any runtime error jumps to errHandler, which closes what is open, shows a message and
        ' appends a line to Error.log.
        On Error GoTo errHandler

        Dim Value As Integer
        Dim dbCmdTot As New OleDb.OleDbCommand
        Dim cmd As OleDb.OleDbCommand
        Dim aR As OleDb.OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        dbCmdTot.Connection = objConnection

        ' The row count decides whether there is anything to show; with zero rows the boxes keep
        ' their empty designer values.
        Dim Sql = "SELECT count(*) FROM DatiFatture"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        aR = cmd.ExecuteReader
        aR.Read()
        Value = aR(0)
        ' The count reader is closed before the next command runs on the same connection.
        aR.Close()

        If Value = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        Sql = "SELECT * FROM DatiFatture"
        Dim sqlCmd As New OleDb.OleDbCommand(Sql, objConnection)
        Dim sqlReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader

        ' Only the first row is read; the table is treated as holding one record, ID 0.
        sqlReader.Read() ' Prendi il primo record

        TextBox1.Text = sqlReader(1).ToString
        TextBox2.Text = sqlReader(2).ToString
        TextBox3.Text = sqlReader(3).ToString
        TextBox4.Text = sqlReader(4).ToString
        ' When Comune (column 13) is empty, the row is in the older layout where Citta holds city
        ' and province together. For "Parma (PR)", TextBox5 gets "Parma" and TextBox12 gets "PR",
        ' trimmed and without the parentheses.
        If sqlReader(13).ToString = "" Then
            If sqlReader(5).ToString.Contains("(") And sqlReader(5).ToString.Contains(")") Then
                TextBox5.Text = sqlReader(5).ToString.Substring(0, sqlReader(5).ToString.IndexOf("(")).Trim
                TextBox12.Text = sqlReader(5).ToString.Substring(sqlReader(5).ToString.IndexOf("("), sqlReader(5).ToString.Length - sqlReader(5).ToString.IndexOf("(")).Replace("(", "").Replace(")", "").Trim
            Else
                ' The older value has no parenthesised province, so Citta is shown whole and the
                ' province comes from the Provincia column.
                TextBox5.Text = sqlReader(5).ToString
                TextBox12.Text = sqlReader(12).ToString
            End If
        Else
            ' Newer layout: the city comes from Comune, and Citta (stored by salva as "city
            ' (prov)") is not used for display.
            TextBox5.Text = sqlReader(13).ToString
            TextBox12.Text = sqlReader(12).ToString
        End If
        TextBox6.Text = sqlReader(6).ToString
        TextBox7.Text = sqlReader(7).ToString
        ' TextBox9 holds column 8 (CF) and TextBox8 column 9 (Reg); salva passes them in the same
        ' crossed order, so the round trip is consistent.
        TextBox9.Text = sqlReader(8).ToString
        TextBox8.Text = sqlReader(9).ToString

        TextBox11.Text = sqlReader(11).ToString

        ' The logo is only loaded when the stored path is non-empty and the file still exists;
        ' otherwise PictureBox1 and LOGO keep whatever they held.
        If sqlReader(10).ToString <> "" Then
            If System.IO.File.Exists(sqlReader(10)) Then
                ' Image.FromFile keeps the file open until the image is disposed, so a copy is
                ' shown and the loaded image is disposed at once.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                Dim imgFile As Image = Image.FromFile(sqlReader(10))
                PictureBox1.Image = New Bitmap(imgFile)
                imgFile.Dispose()
                ' Keeping the path means a later save without choosing a new logo writes the same
                ' path back.
                LOGO = sqlReader(10)
            End If
        End If
        ' REAUfficio falls back to the province text without parentheses, then anything over two
        ' characters is cleared: "(PR)" becomes "PR" and is kept, while a stored "Parma" (5
        ' characters) ends up empty.
        TextBox13.Text = sqlReader(14).ToString
        If TextBox13.Text = "" Then
            TextBox13.Text = TextBox12.Text.Replace("(", "").Replace(")", "")
        End If
        If TextBox13.Text.Length > 2 Then
            TextBox13.Text = ""
        End If
        TextBox14.Text = sqlReader(15).ToString
        ' Meant to match one of the two items "LS" or "LN" added in the Load handler.
        ComboBox1.SelectedItem = sqlReader(16).ToString
        TextBox15.Text = sqlReader(17).ToString

        sqlReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errHandler:
        ' sqlReader is still Nothing if the error happened before the second query ran, hence the
        ' check before closing it.
        If sqlReader IsNot Nothing AndAlso Not sqlReader.IsClosed Then sqlReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                        vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filelog = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(filelog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)
    End Sub
    ''' <summary>
    ''' Reloading after saving shows the stored form of the data, for example the city split back
    ''' out of the Comune column.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        salva()
        riempicampi()
    End Sub
    ''' <summary>
    ''' Uses the same count check as riempicampi: with zero rows it inserts one row with ID 0 into
    ''' each of the four tables, otherwise it updates them. OleDb binds "?" placeholders by the
    ''' order parameters are added, so each AggiungiParametri argument list must follow its SQL
    ''' column list exactly.
    ''' </summary>
    Private Sub salva()
        On Error GoTo errHandler
        Dim Value As Integer
        Dim dbCmdTot As New OleDb.OleDbCommand
        Dim cmd As OleDb.OleDbCommand
        Dim aR As OleDb.OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        dbCmdTot.Connection = objConnection

        Dim Sql = "SELECT count(*) FROM DatiFatture"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        aR = cmd.ExecuteReader
        aR.Read()
        Value = aR(0)
        aR.Close()
        If Value = 0 Then
            Dim MySqlConn, MySqlConn1, MySqlConn2, MySqlConn3 As OleDb.OleDbCommand
            Dim MydataSet, MydataSet1, MydataSet2, MydataSet3 As OleDb.OleDbDataAdapter
            ' Citta is written as city plus province in parentheses with a space, while Comune and
            ' Provincia get the two parts separately. With TextBox5 "Parma" and TextBox12 "PR",
            ' Citta here is "Parma (PR)", but the three tables below get "Parma(PR)".
            Sql = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Telefono,Provincia,Comune,REAUfficio,ReaNumero,REAStatoLiquidazione,ProgressivoInvio) VALUES (0,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            MySqlConn = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & " (" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO, TextBox11.Text, TextBox12.Text, TextBox5.Text, TextBox13.Text, TextBox14.Text, ComboBox1.Text, TextBox15.Text)
            MydataSet = MySqlConn.ExecuteScalar
            ' The quote, order and delivery-note tables get only the first ten fields plus Logo,
            ' not phone, REA or sending data.
            Sql = "INSERT INTO DatiPreventivi (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,?,?,?,?,?,?,?,?,?,?)"
            MySqlConn1 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn1, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet1 = MySqlConn1.ExecuteScalar
            Sql = "INSERT INTO DatiOrdinazione (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,?,?,?,?,?,?,?,?,?,?)"
            MySqlConn2 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn2, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet2 = MySqlConn2.ExecuteScalar
            Sql = "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,?,?,?,?,?,?,?,?,?,?)"
            MySqlConn3 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn3, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet3 = MySqlConn3.ExecuteScalar
            Dim query As String
            query = Principale.TextBox6.Text
            ' Date and time go into the SQL text while the user name from Principale.TextBox6 is a
            ' parameter. Hour and Minute are not padded, so 9:05 is stored as "9:5".
            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Inseriti i Dati Societari',?);"
            Dim MySqlConn4 As OleDb.OleDbCommand
            Dim MydataSet4 As OleDb.OleDbDataAdapter
            MySqlConn4 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn4, query)
            MydataSet4 = MySqlConn4.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            Dim MySqlConn, MySqlConn1, MySqlConn2, MySqlConn3 As OleDb.OleDbCommand
            Dim MydataSet, MydataSet1, MydataSet2, MydataSet3 As OleDb.OleDbDataAdapter
            ' The UPDATE statements have no WHERE clause, so every row of each table is set to
            ' these values and its ID to 0.
            Sql = "UPDATE DatiFatture SET ID=0,Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?,Telefono=?,Provincia=?,Comune=?,REAUfficio=?,ReaNumero=?,REAStatoLiquidazione=?,ProgressivoInvio=?"
            MySqlConn = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & " (" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO, TextBox11.Text, TextBox12.Text, TextBox5.Text, TextBox13.Text, TextBox14.Text, ComboBox1.Text, TextBox15.Text)
            MydataSet = MySqlConn.ExecuteScalar
            Sql = "UPDATE DatiPreventivi SET ID=0,Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?"
            MySqlConn1 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn1, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet1 = MySqlConn1.ExecuteScalar
            Sql = "UPDATE DatiOrdinazione SET ID=0,Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?"
            MySqlConn2 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn2, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet2 = MySqlConn2.ExecuteScalar
            Sql = "UPDATE DatiDDT SET ID=0,Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=?"
            MySqlConn3 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn3, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text & "(" & TextBox12.Text & ")", TextBox6.Text, TextBox7.Text, TextBox9.Text, TextBox8.Text, LOGO)
            MydataSet3 = MySqlConn3.ExecuteScalar
            Dim query As String
            query = Principale.TextBox6.Text
            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificati i Dati Societari',?);"
            Dim MySqlConn4 As OleDb.OleDbCommand
            Dim MydataSet4 As OleDb.OleDbDataAdapter
            MySqlConn4 = New OleDb.OleDbCommand(Sql, objConnection)
            AggiungiParametri(MySqlConn4, query)
            MydataSet4 = MySqlConn4.ExecuteScalar

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Only reached when no statement raised an error.
        MsgBox("Dati salvati.")
        Exit Sub
' This handler leaves the connection as it was; riempicampi, called next by Button1_Click, checks
' State and reuses it if it is still open.
errHandler:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                        vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filelog = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(filelog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)
    End Sub

    ''' <summary>
    ''' Adds each value as a "?" parameter in argument order; a Nothing string is stored as "", so
    ''' an unset LOGO saves an empty path.
    ''' </summary>
    Private Sub AggiungiParametri(ByVal cmd As OleDb.OleDbCommand, ByVal ParamArray valori() As String)
        For Each v As String In valori
            cmd.Parameters.AddWithValue("?", If(v, ""))
        Next
    End Sub

    ''' <summary>
    ''' Rule shared by all the TextChanged handlers below: saving is enabled only when TextBox1–7
    ''' and TextBox9 are all non-empty. TextBox8 and TextBox10–15 may be left blank.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox7.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 is not part of the condition, but editing it still re-evaluates the rule.
    ''' </summary>
    Private Sub TextBox8_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox8.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen image into a LOGO folder under the startup path, prefixed "Logo_", so the
    ''' saved path does not depend on the original file. Picking "…\img\a.png" puts "a.png" in
    ''' TextBox10 and sets LOGO to the startup path plus "\LOGO\Logo_a.png".
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        On Error GoTo errHandler
        Dim Nome As String
        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = Application.StartupPath & "\"
        theDialog.ShowReadOnly = True
        theDialog.Title = "Seleziona Logo"
        theDialog.Filter = "File immagine (jpg)|*.jpg;*.jpeg|(bmp)|*.bmp|(png)|*.png"

        If theDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Nome = theDialog.SafeFileName
            Dim Percorso As String = theDialog.FileName
            TextBox10.Text = Percorso
            Dim a = TextBox10.Text.LastIndexOf("\")
            ' Leaves only the text after the last backslash, the bare file name.
            TextBox10.Text = TextBox10.Text.Remove(0, a + 1)
            If System.IO.File.Exists(Percorso) Then
                If Not System.IO.Directory.Exists(Application.StartupPath & "\LOGO") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\LOGO")
                End If
                If Not System.IO.File.Exists(Application.StartupPath & "\LOGO\Logo_" & Nome) Then
                    LOGO = IO.Path.Combine(Application.StartupPath, "LOGO", "Logo_" & Nome)
                    System.IO.File.Copy(Percorso, LOGO)
                Else
                    ' File.Copy without the overwrite flag fails when the target exists, so an
                    ' earlier copy with the same name is deleted first.
                    System.IO.File.Delete(Application.StartupPath & "\LOGO\Logo_" & Nome)
                    LOGO = IO.Path.Combine(Application.StartupPath, "LOGO", "Logo_" & Nome)
                    System.IO.File.Copy(Percorso, LOGO)
                End If
            End If
            ' If the chosen file no longer exists, LOGO is unchanged and the preview reloads the
            ' previous logo.
            PictureBox1.LoadAsync(LOGO)
        End If
        Exit Sub
errHandler:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                        vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filelog = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(filelog, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - " + "Descrizione Tecnica: " + Err.Description + vbNewLine)
    End Sub

    ''' <summary>
    ''' Clearing LOGO to "" makes the next save store an empty path, which riempicampi then skips.
    ''' The Try absorbs the error raised when there is no image to dispose.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            TextBox10.Text = ""
            LOGO = ""
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallowing every key press stops typing, so the value can only be chosen from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub TextBox15_Leave(sender As Object, e As EventArgs) Handles TextBox15.Leave
        ' The value is forced to upper case only when focus leaves the box; TextBox15 is the
        ' ProgressivoInvio column.
        TextBox15.Text = TextBox15.Text.ToUpper
    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub PictureBox8_Click(sender As Object, e As EventArgs) Handles PictureBox8.Click
        MsgBox("E' una LETTERA facoltativa che si riferisce al numero progressivo di invio delle fatture elettroniche.", MsgBoxStyle.Information)
    End Sub
End Class
