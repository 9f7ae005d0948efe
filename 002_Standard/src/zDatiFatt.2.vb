Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Drawing
Public Class zDatiFatt

    ''' <summary>
    ''' Both connection strings read Principale's controls when this form is created, so those
    ''' fields must be filled before it is opened.
    ''' </summary>
    Dim objConnectionLOC As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager
    Dim LOGO As String

    Public Sub New()
        InitializeComponent()
        AddHandler Button2.Click, AddressOf Button2_Click
    End Sub

    Private Sub DatiRivenditore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Save starts disabled. Filling the fields in riempicampi raises TextChanged, which
        ' enables it again once the stored data has every required field.
        Button1.Enabled = False

        riempicampi()
    End Sub
    Private Sub riempicampi()
        On Error GoTo ErrorMio
        Dim objCommand As MySqlCommand
        Dim nRecordsAffected As Integer
        Dim objReader As MySqlDataReader

        Dim objSQLCommand As New MySqlCommand
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objSQLCommand.Connection = objConnection
        ' The count comes first so that an empty table returns early and leaves the fields blank.
        strSQL = "SELECT count(*) FROM DatiFatture"
        objCommand = New MySqlCommand(strSQL, objConnection)
        'Eseguo per scoprire se ci sono record
        objReader = objCommand.ExecuteReader
        objReader.Read()
        nRecordsAffected = objReader.Item(0)
        objReader.Close()

        ' When there is no row, Save stays disabled until the user fills the required fields.
        If nRecordsAffected = 0 Then
            'DISConnessione Database
            objConnection.Close()
            Exit Sub
        End If

        ' Only the first row is read, and columns are taken by position in the order
        ' ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo. Column 8 (CF) goes to TextBox9 and
        ' column 9 (Reg) to TextBox8, matching their labels. Reordering the table columns would
        ' shift every field.
        strSQL = "SELECT * FROM DatiFatture"
        Dim objSQLCommand1 As New MySqlCommand(strSQL, objConnection)
        Dim objSQLDataReader34 As MySqlDataReader = objSQLCommand1.ExecuteReader
        objSQLDataReader34.Read()
        TextBox1.Text = objSQLDataReader34.Item(1).ToString
        TextBox2.Text = objSQLDataReader34.Item(2).ToString
        TextBox3.Text = objSQLDataReader34.Item(3).ToString
        TextBox4.Text = objSQLDataReader34.Item(4).ToString
        TextBox5.Text = objSQLDataReader34.Item(5).ToString
        TextBox6.Text = objSQLDataReader34.Item(6).ToString
        TextBox7.Text = objSQLDataReader34.Item(7).ToString
        TextBox9.Text = objSQLDataReader34.Item(8).ToString
        TextBox8.Text = objSQLDataReader34.Item(9).ToString

        ' The Logo column holds a file path. LOGO is set only when that file exists, so a stored
        ' path to a missing file is saved back as "" on the next Save.
        If objSQLDataReader34.Item(10) <> "" Then
            If System.IO.File.Exists(objSQLDataReader34.Item(10)) Then
                ' Image.FromFile keeps the file open until the image is disposed. Button3 disposes
                ' it for that reason.
                PictureBox1.Image = Image.FromFile(objSQLDataReader34.Item(10))
                LOGO = objSQLDataReader34.Item(10)
            End If
        End If

        objSQLDataReader34.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
        End If

        Exit Sub

' Any runtime error jumps here. It shows a message and appends one line to Error.log in the
' startup folder.
ErrorMio:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reloading after saving shows what was actually stored. salva closes the connection and
    ''' riempicampi opens it again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salva()

        riempicampi()
    End Sub

    ''' <summary>
    ''' One parameter set serves all four tables and both INSERT and UPDATE. A Nothing LOGO, when no
    ''' logo was loaded or found, is stored as "".
    ''' </summary>
    Private Sub AggiungiParametri(ByVal objCmd As MySqlCommand)
        objCmd.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objCmd.Parameters.AddWithValue("@Via", TextBox2.Text)
        objCmd.Parameters.AddWithValue("@N", TextBox3.Text)
        objCmd.Parameters.AddWithValue("@CAP", TextBox4.Text)
        objCmd.Parameters.AddWithValue("@Citta", TextBox5.Text)
        objCmd.Parameters.AddWithValue("@Stato", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@Piva", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@CF", TextBox9.Text)
        objCmd.Parameters.AddWithValue("@Reg", TextBox8.Text)
        objCmd.Parameters.AddWithValue("@Logo", If(LOGO, ""))
    End Sub

    Private Sub salva()
        On Error GoTo ErrorMio
        Dim objCommand As MySqlCommand
        Dim nRecordsAffected As Integer
        Dim objReader As MySqlDataReader

        Dim objSQLCommand As New MySqlCommand
        Dim strSQL As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objSQLCommand.Connection = objConnection
        strSQL = "SELECT count(*) FROM DatiFatture"
        objCommand = New MySqlCommand(strSQL, objConnection)
        'Eseguo per scoprire se ci sono record
        objReader = objCommand.ExecuteReader
        objReader.Read()
        nRecordsAffected = objReader.Item(0)
        objReader.Close()

        ' The row count decides between INSERT and UPDATE. The same values go to the invoice,
        ' quote, order and delivery-note tables, so all four stay identical.
        If nRecordsAffected = 0 Then
            'Record assente devo inserire
            strSQL = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim objCommand2 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand2)
            ' Each statement runs on its own. If one fails, the tables already written keep the
            ' new values, no log row is added and "Dati salvati." is not shown.
            Dim objInsert2 As MySqlDataAdapter = objCommand2.ExecuteScalar

            'INSERISCO ANCHE NEI DATI PREVENTIVI
            strSQL = "INSERT INTO DatiPreventivi (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim objCommand22 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand22)
            Dim objInsert22 As MySqlDataAdapter = objCommand22.ExecuteScalar

            'INSERISCO ANCHE NEI DATI ORDINAZIONE
            strSQL = "INSERT INTO DatiOrdinazione (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim objCommand221 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand221)
            Dim objInsert221 As MySqlDataAdapter = objCommand221.ExecuteScalar

            'INSERISCO ANCHE NEI DATI DDT
            strSQL = "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim objCommand2211 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand2211)
            Dim objInsert2211 As MySqlDataAdapter = objCommand2211.ExecuteScalar

            'LOG
            Dim testo As String
            testo = Principale.TextBox6.Text

            ' The log time is built from unpadded parts. Hour 9, minute 5, second 3 gives the date
            ' followed by " 9:5:3". The user name from Principale is passed as a parameter.
            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','Inseriti i Dati del Rivenditore',@Utente);"
            Dim objCommand3 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            objCommand3.Parameters.AddWithValue("@Utente", testo)
            Dim objInsert3 As MySqlDataAdapter = objCommand3.ExecuteScalar

        Else

            ' UPDATE has no WHERE, so every row of each table is rewritten and its ID reset to 0.
            ' The four tables are treated as holding one shared row.
            strSQL = "UPDATE DatiFatture SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim objCommand2 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand2)
            Dim objInsert2 As MySqlDataAdapter = objCommand2.ExecuteScalar
            '''''''''''''''' Preventivi ''''''''''''''''''''''''''' 
            strSQL = "UPDATE DatiPreventivi SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim objCommand22 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand22)
            Dim objInsert22 As MySqlDataAdapter = objCommand22.ExecuteScalar

            '''''''''''''''' Ordinazioni ''''''''''''''''''''''''''' 
            strSQL = "UPDATE DatiOrdinazione SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim objCommand221 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand221)
            Dim objInsert221 As MySqlDataAdapter = objCommand221.ExecuteScalar

            '''''''''''''''' DDT ''''''''''''''''''''''''''' 
            strSQL = "UPDATE DatiDDT SET ID=0,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo"
            Dim objCommand2112 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            AggiungiParametri(objCommand2112)
            Dim objInsert2112 As MySqlDataAdapter = objCommand2112.ExecuteScalar

            'LOG
            Dim testo As String
            testo = Principale.TextBox6.Text

            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','Modificati i Dati del Rivenditore',@Utente);"
            Dim objCommand3 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            objCommand3.Parameters.AddWithValue("@Utente", testo)
            Dim objInsert3 As MySqlDataAdapter = objCommand3.ExecuteScalar


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Dati salvati.")


        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
        End If

        Exit Sub
ErrorMio:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            objWriter.Close()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Required fields are name, street, number, CAP, city, state, VAT number and tax code. The
        ' health-ministry registration (TextBox8) and the logo are optional. Every handler repeats
        ' this same rule, so a change must be made in all of them.
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 is not required itself, but editing it still re-checks the required fields.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox6.Text = "" Or TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox10.Text = ""
        ' Clearing LOGO means the next Save stores an empty logo path in all four tables.
        LOGO = ""
        If PictureBox1.Image IsNot Nothing Then
            ' The image is disposed before it is detached, which releases the file opened by
            ' Image.FromFile.
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub
End Class
