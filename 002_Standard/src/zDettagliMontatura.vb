' Shows and saves the frame-detail record for one pair of glasses. On load, the eyewear ID and the
' frame and customer fields are copied from the zSchedaCliente form. caricadati then reads the
' DettaglioMontatura row with that ID from MySQL and fills checkboxes, radio buttons, a date and
' measurement text boxes. Button2 runs salva, which counts the rows for the ID to choose between
' an UPDATE and an INSERT of the same values, then writes a line to the Operazioni table. Flags
' are stored as single letters (S/N, P/O, I/E), and the checkbox handlers enable the dependent
' text boxes only while their box is checked.
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class zDettagliMontatura
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built from Principale's text boxes when this form is constructed,
    ''' so later edits there don't reach this connection. caricadati and salva share this one
    ''' object, and each opens and closes it.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim IDOcchiale


    Private Sub zDettagliMontatura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        GroupBox1.ForeColor = Color.Black
        GroupBox2.ForeColor = Color.Black
        GroupBox3.ForeColor = Color.Black
        GroupBox4.ForeColor = Color.Black
        GroupBox5.ForeColor = Color.Black
        CheckBox3.Text = "Nell'analisi preliminare (prescrizione) e nelle valutazioni con l'utente, non sono emersi pericoli potenziali in conformità ai requisiti essenziali" & vbCr & "re di sicurezza e salute dell'All. 1, MDD 93/42 CEE, ascrivibili alla montatura ed alle lenti prescelte, che non siano annullabili o minimizzabili" & vbCr & "con opportune istruzioni fornite oralmente od in forma scritta all'utente."
        ' The ID must be set before caricadati runs, since all its queries filter on it.
        IDOcchiale = zSchedaCliente.TextBox46.Text
        ' These two calls only copy text from zSchedaCliente, so that form must already show the
        ' chosen glasses. TextBox12, TextBox13, TextBox1 and TextBox2 filled here are reused by
        ' salva in the log text.
        caricamontatura()
        caricacliente()
        caricadati()
    End Sub
    Sub caricamontatura()
        TextBox11.Text = zSchedaCliente.TextBox11.Text
        TextBox12.Text = zSchedaCliente.TextBox12.Text
        TextBox13.Text = zSchedaCliente.TextBox13.Text
        TextBox14.Text = zSchedaCliente.TextBox14.Text
        TextBox15.Text = zSchedaCliente.TextBox15.Text
        TextBox16.Text = zSchedaCliente.TextBox16.Text
        TextBox17.Text = zSchedaCliente.TextBox17.Text
        TextBox19.Text = zSchedaCliente.TextBox19.Text
        TextBox20.Text = zSchedaCliente.TextBox20.Text
    End Sub
    Sub caricacliente()
        TextBox1.Text = zSchedaCliente.TextBox1.Text
        TextBox2.Text = zSchedaCliente.TextBox2.Text
    End Sub

    ''' <summary>
    ''' Each checkbox handler enables its text box only while the box is checked. Disabling keeps
    ''' the text, and salva saves it anyway.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox25.Enabled = True
        Else
            TextBox25.Enabled = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            TextBox26.Enabled = True
        Else
            TextBox26.Enabled = False
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            TextBox27.Enabled = True
        Else
            TextBox27.Enabled = False
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            TextBox28.Enabled = True
        Else
            TextBox28.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CheckBox3 gates CheckBox4 and CheckBox5. Unchecking it disables both and their text boxes
    ''' without changing their Checked state. Rechecking re-enables a text box only if its own
    ''' checkbox is still checked. For example, with CheckBox4 checked and CheckBox5 not, rechecking
    ''' CheckBox3 enables TextBox27 but leaves TextBox28 disabled.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            If CheckBox5.Checked = True Then
                TextBox28.Enabled = True
            End If
            If CheckBox4.Checked = True Then
                TextBox27.Enabled = True
            End If
        Else
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            TextBox27.Enabled = False
            TextBox28.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Loads the saved record for IDOcchiale, if there is one. A count query runs first so the
    ''' filling is skipped when no row exists, which leaves the controls at their designer values.
    ''' If several rows share the ID, only the first one read is shown.
    ''' </summary>
    Private Sub caricadati()
        ' Opens only when closed, since opening an already open connection throws.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSegn = "SELECT count(*) FROM DettaglioMontatura WHERE Occhiale=@Occhiale"
        Dim cmdd1 As New MySqlCommand(SQLSegn, objConnection)
        cmdd1.Parameters.AddWithValue("@Occhiale", IDOcchiale)
        Dim Reader As MySqlDataReader
        Reader = cmdd1.ExecuteReader()
        Reader.Read()
        Dim NumeroRecord As Integer = Reader(0)
        ' The reader must be closed before the next command, because a MySQL connection allows one
        ' open reader at a time.
        Reader.Close()
        If NumeroRecord > 0 Then
            SQLSegn = "SELECT * FROM DettaglioMontatura WHERE Occhiale=@Occhiale"
            Dim cmdd As New MySqlCommand(SQLSegn, objConnection)
            cmdd.Parameters.AddWithValue("@Occhiale", IDOcchiale)
            Dim Reader1 As MySqlDataReader
            Reader1 = cmdd.ExecuteReader()
            Reader1.Read()
            ' Columns are read by position, not by name. After column 0 (shown in TextBox3), the
            ' positions follow the order of the INSERT column list in salva, with Occhiale at
            ' position 1, which is skipped. Reordering the table's columns would shift every
            ' field.
            TextBox3.Text = Reader1(0).ToString
            ' Any value other than "P" selects RadioButton2, which salva writes back as "O".
            If Reader1(2).ToString = "P" Then
                RadioButton1.Checked = True
            Else
                RadioButton2.Checked = True
            End If
            ' The column must hold a date. A NULL arrives as DBNull, which can't be cast to
            ' DateTime, so the cast throws.
            DateTimePicker1.Value = CType(Reader1(3), DateTime)
            TextBox31.Text = Reader1(4).ToString
            ' Setting Checked raises CheckBox1_CheckedChanged, which enables TextBox25. For any
            ' value other than "S", the checkbox keeps its current state rather than being
            ' cleared, and the text is not loaded.
            If Reader1(5).ToString = "S" Then
                CheckBox1.Checked = True
                TextBox25.Text = Reader1(6).ToString
            End If
            If Reader1(7).ToString = "S" Then
                CheckBox2.Checked = True
                TextBox26.Text = Reader1(8).ToString
            End If
            If Reader1(9).ToString = "S" Then
                ' CheckBox3 is set before CheckBox4 and CheckBox5, so its handler runs first. The
                ' later assignments then raise their own handlers, which enable TextBox27 and
                ' TextBox28.
                CheckBox3.Checked = True
            End If
            If Reader1(10).ToString = "S" Then
                CheckBox4.Checked = True
                TextBox27.Text = Reader1(11).ToString
            End If
            If Reader1(12).ToString = "S" Then
                CheckBox5.Checked = True
                TextBox28.Text = Reader1(13).ToString
            End If
            ' For Radio2 to Radio4, "N" selects the first button of each pair, and any other
            ' value, including empty, selects the second. For example, "S" in column 14 checks
            ' RadioButton3, which salva writes back as "S".
            If Reader1(14).ToString = "N" Then
                RadioButton4.Checked = True
            Else
                RadioButton3.Checked = True
            End If
            If Reader1(15).ToString = "N" Then
                RadioButton5.Checked = True
            Else
                RadioButton6.Checked = True
            End If
            If Reader1(16).ToString = "N" Then
                RadioButton7.Checked = True
            Else
                RadioButton8.Checked = True
            End If
            TextBox32.Text = Reader1(17).ToString
            TextBox33.Text = Reader1(18).ToString
            TextBox34.Text = Reader1(19).ToString
            TextBox35.Text = Reader1(20).ToString
            TextBox36.Text = Reader1(21).ToString
            TextBox37.Text = Reader1(22).ToString
            ' "I" selects RadioButton10. Any other value, such as the "E" that salva writes,
            ' selects RadioButton9.
            If Reader1(23).ToString = "I" Then
                RadioButton10.Checked = True
            Else
                RadioButton9.Checked = True
            End If
            ' Positions 24 to 29 hold DilS through AltezzaMultifocaleS, shown in TextBox4 to
            ' TextBox9.
            TextBox4.Text = Reader1(24).ToString
            TextBox5.Text = Reader1(25).ToString
            TextBox6.Text = Reader1(26).ToString
            TextBox7.Text = Reader1(27).ToString
            TextBox8.Text = Reader1(28).ToString
            TextBox9.Text = Reader1(29).ToString
            Reader1.Close()
        End If
        ' Closed after each load, so salva opens the connection again when it needs it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        salva()
    End Sub
    ''' <summary>
    ''' Saves the form to DettaglioMontatura and logs the action. The count query picks the branch:
    ''' zero rows inserts a new row keyed by IDOcchiale, while one or more rows updates every row
    ''' with that ID. Both branches encode the controls the same way, so a record loaded by
    ''' caricadati and saved unchanged is written back with the same letters.
    ''' </summary>
    Private Sub salva()
        Dim PrimaRiga As String = ""
        Dim SecondaRiga As String = ""
        Dim TerzaRiga As String = ""
        Dim QuartaRiga As String = ""
        Dim QuintaRiga As String = ""
        Dim PrimaSpunta As String = ""
        Dim SecondaSpunta As String = ""
        Dim TerzaSpunta As String = ""
        Dim QuartaSpunta As String = ""
        Dim QuintaSpunta As String = ""
        Dim sSql1 As String
        Dim Messaggio As String = ""
        ' The Finally closes the connection after both success and an exception, so a failed save
        ' does not leave it open for the next call.
        Try
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQLSegn = "SELECT count(*) FROM DettaglioMontatura WHERE Occhiale=@Occhiale"
        Dim cmdd1 As New MySqlCommand(SQLSegn, objConnection)
        cmdd1.Parameters.AddWithValue("@Occhiale", IDOcchiale)
        Dim Reader As MySqlDataReader
        Reader = cmdd1.ExecuteReader()
        Reader.Read()
        Dim NumeroRecord As Integer = Reader(0)
        Reader.Close()
        If NumeroRecord > 0 Then
            ' Only the date part of DateTimePicker1 is passed, formatted by Principale.DataMySql
            ' with mode "D".
            Dim Prescrizione As String = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
            ' Radio buttons become letters: P/O for Radio1, S/N for Radio2 to Radio4 and I/E for
            ' Radio5. These are the codes caricadati tests when loading.
            If RadioButton1.Checked = True Then
                PrimaRiga = "P"
            Else
                PrimaRiga = "O"
            End If
            If RadioButton3.Checked = True Then
                SecondaRiga = "S"
            Else
                SecondaRiga = "N"
            End If
            If RadioButton6.Checked = True Then
                TerzaRiga = "S"
            Else
                TerzaRiga = "N"
            End If
            If RadioButton8.Checked = True Then
                QuartaRiga = "S"
            Else
                QuartaRiga = "N"
            End If
            If RadioButton10.Checked = True Then
                QuintaRiga = "I"
            Else
                QuintaRiga = "E"
            End If
            ' Each checkbox is stored as S or N. The paired text is saved regardless, so text
            ' typed before a box was unchecked is kept.
            If CheckBox1.Checked = True Then
                PrimaSpunta = "S"
            Else
                PrimaSpunta = "N"
            End If
            If CheckBox2.Checked = True Then
                SecondaSpunta = "S"
            Else
                SecondaSpunta = "N"
            End If
            If CheckBox3.Checked = True Then
                TerzaSpunta = "S"
            Else
                TerzaSpunta = "N"
            End If
            If CheckBox4.Checked = True Then
                QuartaSpunta = "S"
            Else
                QuartaSpunta = "N"
            End If
            If CheckBox5.Checked = True Then
                QuintaSpunta = "S"
            Else
                QuintaSpunta = "N"
            End If
            SQLSegn = "UPDATE DettaglioMontatura SET "
            SQLSegn = SQLSegn & "Radio1=@Radio1,Prescrizione=@Prescrizione, di=@di,"
            SQLSegn = SQLSegn & "check1=@check1,check2=@check2,check3=@check3,check4=@check4,check5=@check5,"
            SQLSegn = SQLSegn & "Radio2=@Radio2,Radio3=@Radio3,Radio4=@Radio4,Radio5=@Radio5,"
            SQLSegn = SQLSegn & "Testo1=@Testo1,Testo2=@Testo2,Testo4=@Testo4,Testo5=@Testo5,"
            ' Div is quoted with backticks because DIV is a MySQL operator keyword. The parameter
            ' name needs no quoting.
            SQLSegn = SQLSegn & "Dil=@Dil,`Div`=@Div,AltezzaCentroL=@AltezzaCentroL,AltezzaCentroV=@AltezzaCentroV,AltezzaBifocale=@AltezzaBifocale,AltezzaMultifocale=@AltezzaMultifocale,"
            SQLSegn = SQLSegn & "DilS=@DilS,DivS=@DivS,AltezzaCentroLS=@AltezzaCentroLS,AltezzaCentroVS=@AltezzaCentroVS,AltezzaBifocaleS=@AltezzaBifocaleS,AltezzaMultifocaleS=@AltezzaMultifocaleS "
            ' The filter matches every row with this ID, not only the one caricadati displayed.
            SQLSegn = SQLSegn & "WHERE Occhiale=@Occhiale"
            Dim cmd1 As MySqlCommand = New MySqlCommand(SQLSegn, objConnection)
            cmd1.Parameters.AddWithValue("@Radio1", PrimaRiga)
            cmd1.Parameters.AddWithValue("@Prescrizione", Prescrizione)
            cmd1.Parameters.AddWithValue("@di", TextBox31.Text)
            cmd1.Parameters.AddWithValue("@check1", PrimaSpunta)
            cmd1.Parameters.AddWithValue("@check2", SecondaSpunta)
            cmd1.Parameters.AddWithValue("@check3", TerzaSpunta)
            cmd1.Parameters.AddWithValue("@check4", QuartaSpunta)
            cmd1.Parameters.AddWithValue("@check5", QuintaSpunta)
            cmd1.Parameters.AddWithValue("@Radio2", SecondaRiga)
            cmd1.Parameters.AddWithValue("@Radio3", TerzaRiga)
            cmd1.Parameters.AddWithValue("@Radio4", QuartaRiga)
            cmd1.Parameters.AddWithValue("@Radio5", QuintaRiga)
            cmd1.Parameters.AddWithValue("@Testo1", TextBox25.Text)
            cmd1.Parameters.AddWithValue("@Testo2", TextBox26.Text)
            cmd1.Parameters.AddWithValue("@Testo4", TextBox27.Text)
            cmd1.Parameters.AddWithValue("@Testo5", TextBox28.Text)
            cmd1.Parameters.AddWithValue("@Dil", TextBox32.Text)
            cmd1.Parameters.AddWithValue("@Div", TextBox33.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroL", TextBox34.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroV", TextBox35.Text)
            cmd1.Parameters.AddWithValue("@AltezzaBifocale", TextBox36.Text)
            cmd1.Parameters.AddWithValue("@AltezzaMultifocale", TextBox37.Text)
            cmd1.Parameters.AddWithValue("@DilS", TextBox4.Text)
            cmd1.Parameters.AddWithValue("@DivS", TextBox5.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroLS", TextBox6.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroVS", TextBox7.Text)
            cmd1.Parameters.AddWithValue("@AltezzaBifocaleS", TextBox8.Text)
            cmd1.Parameters.AddWithValue("@AltezzaMultifocaleS", TextBox9.Text)
            cmd1.Parameters.AddWithValue("@Occhiale", IDOcchiale)
            ' ExecuteScalar only runs the statement here. An UPDATE returns no result set, and the
            ' assigned variable is not used afterwards.
            Dim da1 As MySqlDataAdapter = cmd1.ExecuteScalar
            ' The prefix records which branch ran and starts the log text.
            Messaggio = "Modificato il"
        Else
            Dim Prescrizione As String = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
            If RadioButton1.Checked = True Then
                PrimaRiga = "P"
            Else
                PrimaRiga = "O"
            End If
            If RadioButton3.Checked = True Then
                SecondaRiga = "S"
            Else
                SecondaRiga = "N"
            End If
            If RadioButton6.Checked = True Then
                TerzaRiga = "S"
            Else
                TerzaRiga = "N"
            End If
            If RadioButton8.Checked = True Then
                QuartaRiga = "S"
            Else
                QuartaRiga = "N"
            End If
            If RadioButton10.Checked = True Then
                QuintaRiga = "I"
            Else
                QuintaRiga = "E"
            End If
            If CheckBox1.Checked = True Then
                PrimaSpunta = "S"
            Else
                PrimaSpunta = "N"
            End If
            If CheckBox2.Checked = True Then
                SecondaSpunta = "S"
            Else
                SecondaSpunta = "N"
            End If
            If CheckBox3.Checked = True Then
                TerzaSpunta = "S"
            Else
                TerzaSpunta = "N"
            End If
            If CheckBox4.Checked = True Then
                QuartaSpunta = "S"
            Else
                QuartaSpunta = "N"
            End If
            If CheckBox5.Checked = True Then
                QuintaSpunta = "S"
            Else
                QuintaSpunta = "N"
            End If
            ' The column list and the VALUES list must stay in the same order as each other.
            ' Parameters are bound by name, so the order of the AddWithValue calls does not
            ' matter.
            SQLSegn = "INSERT INTO DettaglioMontatura (Occhiale,Radio1,Prescrizione,di,check1,Testo1,check2,Testo2,check3,check4,Testo4,check5,Testo5,Radio2,Radio3,Radio4,Dil,`Div`,AltezzaCentroL,AltezzaCentroV,AltezzaBifocale,AltezzaMultifocale,Radio5,DilS,DivS,AltezzaCentroLS,AltezzaCentroVS,AltezzaBifocaleS,AltezzaMultifocaleS)"
            SQLSegn = SQLSegn & " VALUES (@Occhiale,@Radio1,@Prescrizione,@di,@check1,@Testo1,@check2,@Testo2,@check3,@check4,@Testo4,@check5,@Testo5,@Radio2,@Radio3,@Radio4,@Dil,@Div,@AltezzaCentroL,@AltezzaCentroV,@AltezzaBifocale,@AltezzaMultifocale,@Radio5,@DilS,@DivS,@AltezzaCentroLS,@AltezzaCentroVS,@AltezzaBifocaleS,@AltezzaMultifocaleS)"
            Dim cmd1 As New MySqlCommand(SQLSegn, objConnection)
            cmd1.Parameters.AddWithValue("@Occhiale", IDOcchiale)
            cmd1.Parameters.AddWithValue("@Radio1", PrimaRiga)
            cmd1.Parameters.AddWithValue("@Prescrizione", Prescrizione)
            cmd1.Parameters.AddWithValue("@di", TextBox31.Text)
            cmd1.Parameters.AddWithValue("@check1", PrimaSpunta)
            cmd1.Parameters.AddWithValue("@Testo1", TextBox25.Text)
            cmd1.Parameters.AddWithValue("@check2", SecondaSpunta)
            cmd1.Parameters.AddWithValue("@Testo2", TextBox26.Text)
            cmd1.Parameters.AddWithValue("@check3", TerzaSpunta)
            cmd1.Parameters.AddWithValue("@check4", QuartaSpunta)
            cmd1.Parameters.AddWithValue("@Testo4", TextBox27.Text)
            cmd1.Parameters.AddWithValue("@check5", QuintaSpunta)
            cmd1.Parameters.AddWithValue("@Testo5", TextBox28.Text)
            cmd1.Parameters.AddWithValue("@Radio2", SecondaRiga)
            cmd1.Parameters.AddWithValue("@Radio3", TerzaRiga)
            cmd1.Parameters.AddWithValue("@Radio4", QuartaRiga)
            cmd1.Parameters.AddWithValue("@Dil", TextBox32.Text)
            cmd1.Parameters.AddWithValue("@Div", TextBox33.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroL", TextBox34.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroV", TextBox35.Text)
            cmd1.Parameters.AddWithValue("@AltezzaBifocale", TextBox36.Text)
            cmd1.Parameters.AddWithValue("@AltezzaMultifocale", TextBox37.Text)
            cmd1.Parameters.AddWithValue("@Radio5", QuintaRiga)
            cmd1.Parameters.AddWithValue("@DilS", TextBox4.Text)
            cmd1.Parameters.AddWithValue("@DivS", TextBox5.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroLS", TextBox6.Text)
            cmd1.Parameters.AddWithValue("@AltezzaCentroVS", TextBox7.Text)
            cmd1.Parameters.AddWithValue("@AltezzaBifocaleS", TextBox8.Text)
            cmd1.Parameters.AddWithValue("@AltezzaMultifocaleS", TextBox9.Text)
            Dim da As MySqlDataAdapter = cmd1.ExecuteScalar
            Messaggio = "Salvato il"
        End If

        ' The connection is normally still open from the count query. The check only reopens it if
        ' something has closed it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Utente As String = Principale.TextBox6.Text
        ' The log entry names the user from Principale.TextBox6 and the frame and customer copied
        ' from zSchedaCliente.
        sSql1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim Setting3 As New MySqlCommand(sSql1, objConnection)
        Setting3.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' Ora joins the date with the hour, minute and second, without zero padding. For example,
        ' 9:05:03 gives the date followed by " 9:5:3".
        Setting3.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' After an update, the text reads "Modificato il dettaglio Montatura (", then TextBox12
        ' and TextBox13, then ") del Cliente: ", then TextBox1 and TextBox2.
        Setting3.Parameters.AddWithValue("@Testo", Messaggio & " dettaglio Montatura (" & TextBox12.Text & " " & TextBox13.Text & ") del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        Setting3.Parameters.AddWithValue("@Utente", Utente)
        Dim DataSet3 As MySqlDataAdapter = Setting3.ExecuteScalar
        ' Closed here on success. The Finally checks the state again, so the connection is not
        ' closed a second time.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Errors are not caught. If a command throws, the exception leaves this method before
        ' the message is shown, once the connection has been closed.
        MsgBox("Dettagli Salvati.")
        Finally
        ' Reached on both paths. The state check makes this a no-op when the success path has
        ' already closed the connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub

End Class
