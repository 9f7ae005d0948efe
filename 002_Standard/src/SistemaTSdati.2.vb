' Loads and saves a single set of Sistema TS details and option flags in an Access database, using
' one OLE DB connection opened and closed around each operation. When the form is shown,
' riempiopzioni fills twelve checkboxes from the highest-ID row of SistemaTSOpzioni, then
' riempicampi fills eight text boxes from the highest-ID row of SistemaTSdati. Button1 calls
' salva, which inserts a new SistemaTSdati row and an Operazioni log entry, then reloads the text
' boxes. Button2 calls SalvaOpzioni, which writes the checkbox states into SistemaTSOpzioni. Every
' routine uses On Error and appends failures to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO

Public Class SistemaTSdati
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form is constructed, so a
    ''' path changed later on the main form has no effect until a new instance is created. All four
    ''' data routines share this connection and check its state before opening or closing it.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub SistemaTSdati_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Options are loaded before fields, and each loader closes the connection itself, so the order
    ''' does not matter for connection state.
    ''' </summary>
    Private Sub SistemaTSdati_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MsgBox("Funzionalità in versione DIMOSTRATIVA" & vbNewLine & vbNewLine & _
               "Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbNewLine & vbNewLine & _
               "Sarà necessario aggiornare il Framework alla verione 4.5" & vbNewLine & vbNewLine & _
               "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbNewLine & _
               "si potrà aggiornare il Framework solo alla versione 4.0" & vbNewLine & _
               "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
        riempiopzioni()
        riempicampi()
    End Sub

    ''' <summary>
    ''' A value of 1 in a column checks the matching box; any other value leaves the box as it was,
    ''' because nothing here ever unchecks one.
    ''' </summary>
    Private Sub riempiopzioni()
        On Error GoTo ErrHandle
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSql As String
        Dim objCmd As OleDbCommand
        Dim objDR As OleDbDataReader
        Dim conta As Integer

        ' Counting first avoids reading a row that does not exist: on an empty table, Read would
        ' return False and Item would raise an error.
        strSql = "SELECT count(*) FROM SistemaTSOpzioni"
        objCmd = New OleDbCommand(strSql, objConnection)
        objDR = objCmd.ExecuteReader
        objDR.Read()
        conta = objDR.Item(0)
        objDR.Close()

        ' With no rows saved yet, the checkboxes keep their current state and the connection is
        ' closed before the early exit.
        If conta = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        Dim objCmd2 As OleDbCommand
        Dim objDR2 As OleDbDataReader
        ' Only the first row read is used, and with descending order that is the row with the
        ' highest ID.
        strSql = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        objCmd2 = New OleDbCommand(strSql, objConnection)
        objDR2 = objCmd2.ExecuteReader
        objDR2.Read()

        ' Columns are read by position, with column 0 skipped. SalvaOpzioni writes OptTK through
        ' OptAA by name, so the table's columns 1 to 12 must be in that order for each box to
        ' reload what it saved.
        If objDR2.Item(1) = 1 Then
            CheckBox1.Checked = True
        End If

        If objDR2.Item(2) = 1 Then
            CheckBox2.Checked = True
        End If

        If objDR2.Item(3) = 1 Then
            CheckBox3.Checked = True
        End If

        If objDR2.Item(4) = 1 Then
            CheckBox4.Checked = True
        End If

        If objDR2.Item(5) = 1 Then
            CheckBox5.Checked = True
        End If

        If objDR2.Item(6) = 1 Then
            CheckBox6.Checked = True
        End If

        If objDR2.Item(7) = 1 Then
            CheckBox7.Checked = True
        End If


        If objDR2.Item(8) = 1 Then
            CheckBox8.Checked = True
        End If

        If objDR2.Item(9) = 1 Then
            CheckBox9.Checked = True
        End If

        If objDR2.Item(10) = 1 Then
            CheckBox10.Checked = True
        End If

        If objDR2.Item(11) = 1 Then
            CheckBox11.Checked = True
        End If

        If objDR2.Item(12) = 1 Then
            CheckBox12.Checked = True
        End If


        objDR2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal execution also falls through into this label, so the Err.Number test is what separates a
' failure from a normal finish.
ErrHandle:
        If Err.Number <> 0 Then
            If objDR2 IsNot Nothing AndAlso Not objDR2.IsClosed Then objDR2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Each entry is one line, for example "5/3/2024 Ora:9:7 - Error Number: 3021 ...".
            ' Hours and minutes are not zero-padded.
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same count-then-read pattern as riempiopzioni. Here, though, every text box is
    ''' overwritten from the newest row rather than only being set on a match.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo ErrHandle
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSql As String
        Dim objCmd As OleDbCommand
        Dim objDR As OleDbDataReader
        Dim conta As Integer

        strSql = "SELECT count(*) FROM SistemaTSdati"
        objCmd = New OleDbCommand(strSql, objConnection)
        objDR = objCmd.ExecuteReader
        objDR.Read()
        conta = objDR.Item(0)
        objDR.Close()

        If conta = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        Dim objCmd2 As OleDbCommand
        Dim objDR2 As OleDbDataReader
        strSql = "SELECT * FROM SistemaTSdati Order By ID Desc"
        objCmd2 = New OleDbCommand(strSql, objConnection)
        objDR2 = objCmd2.ExecuteReader
        objDR2.Read()

        ' Columns 1 to 8 map to TextBox1 to TextBox8 in the same order as the INSERT column list
        ' in salva. A null column becomes an empty string through ToString.
        TextBox1.Text = objDR2.Item(1).ToString
        TextBox2.Text = objDR2.Item(2).ToString
        TextBox3.Text = objDR2.Item(3).ToString
        TextBox4.Text = objDR2.Item(4).ToString
        TextBox5.Text = objDR2.Item(5).ToString
        TextBox6.Text = objDR2.Item(6).ToString
        TextBox7.Text = objDR2.Item(7).ToString
        TextBox8.Text = objDR2.Item(8).ToString

        objDR2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrHandle:
        If Err.Number <> 0 Then
            If objDR2 IsNot Nothing AndAlso Not objDR2.IsClosed Then objDR2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        salva()
    End Sub

    ''' <summary>
    ''' Each save adds a new row instead of updating one, so the table keeps every past version and
    ''' the loaders always show the highest ID.
    ''' </summary>
    Private Sub salva()
        On Error GoTo ErrHandle
        Dim stSQL As String
        Dim objCmdSql As OleDbCommand
        Dim objAdapter As OleDbDataAdapter

        Dim objCmdSql3 As OleDbCommand
        Dim objAdapter3 As OleDbDataAdapter

        ' Single quotes are doubled so the values can sit inside SQL string literals, for example
        ' O'Neil becomes O''Neil. The doubled text is written back into the boxes themselves,
        ' which is why it must be undone afterwards.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        TextBox4.Text = TextBox4.Text.Replace("'", "''")
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        TextBox8.Text = TextBox8.Text.Replace("'", "''")


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        stSQL = "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('" & TextBox1.Text & "','" & TextBox2.Text & "','" & TextBox3.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox6.Text & "','" & TextBox7.Text & "','" & TextBox8.Text & "')"
        objCmdSql = New OleDbCommand(stSQL, objConnection)
        objAdapter = objCmdSql.ExecuteScalar

        Dim scripto As String
        scripto = Principale.TextBox6.Text
        scripto = scripto.Replace("'", "''")

        ' Records the save in Operazioni with the current date, an unpadded hour:minute time such
        ' as 9:5, and the user text taken from Principale.TextBox6, quote-doubled the same way.
        stSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Inseriti i Dati Attività SistemaTS','" & scripto & "');"
        objCmdSql3 = New OleDbCommand(stSQL, objConnection)
        objAdapter3 = objCmdSql3.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reverses the doubling so the boxes show the text as typed, turning O''Neil back into
        ' O'Neil.
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox4.Text = TextBox4.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        TextBox8.Text = TextBox8.Text.Replace("''", "'")

        MsgBox("Dati salvati.")
        ' Reloads from the highest-ID row, which is the row just inserted, so the boxes show the
        ' values exactly as they were stored.
        riempicampi()

ErrHandle:
        If Err.Number <> 0 Then
            ' On failure, the doubling is undone here too, because the error may come after the
            ' boxes were changed but before the normal restore ran.
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Opens the registration web page with the system's default handler; if that fails, the user
    ''' sees an error message with the address.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbNewLine & "(https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf)", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SalvaOpzioni()
    End Sub

    ''' <summary>
    ''' Only a 1 or a 0 per option is stored; the checkboxes give a 0 or 1 in a fixed order.
    ''' </summary>
    Private Sub SalvaOpzioni()
        On Error GoTo ErrHandle
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim stSQL As String
        Dim objCmdSql As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        ' Each flag starts at 0, so an unchecked box is stored as 0 and only a checked box changes
        ' it to 1.
        Dim TK As Object = 0
        Dim FC As Object = 0
        Dim FV As Object = 0
        Dim SV As Object = 0
        Dim SP As Object = 0
        Dim AD As Object = 0
        Dim AS1 As Object = 0
        Dim SR As Object = 0
        Dim CT As Object = 0
        Dim PI As Object = 0
        Dim IC As Object = 0
        Dim AA As Object = 0

        If CheckBox1.Checked = True Then
            TK = 1
        End If

        If CheckBox2.Checked = True Then
            FC = 1
        End If

        If CheckBox3.Checked = True Then
            FV = 1
        End If

        If CheckBox4.Checked = True Then
            SV = 1
        End If

        If CheckBox5.Checked = True Then
            SP = 1
        End If

        If CheckBox6.Checked = True Then
            AD = 1
        End If

        If CheckBox7.Checked = True Then
            AS1 = 1
        End If

        If CheckBox8.Checked = True Then
            SR = 1
        End If

        If CheckBox9.Checked = True Then
            CT = 1
        End If

        If CheckBox10.Checked = True Then
            PI = 1
        End If

        If CheckBox11.Checked = True Then
            IC = 1
        End If

        If CheckBox12.Checked = True Then
            AA = 1
        End If

        ' With only CheckBox1 checked, the SQL reads "SET OptTK=1,OptFC=0,…,OptAA=0". There is no
        ' WHERE clause, so every row in the table receives the same values.
        stSQL = "UPDATE SistemaTSOpzioni" & " " & _
                "SET OptTK=" & TK & "," & _
                    "OptFC=" & FC & "," & _
                    "OptFV=" & FV & "," & _
                    "OptSV=" & SV & "," & _
                    "OptSP=" & SP & "," & _
                    "OptAD=" & AD & "," & _
                    "OptAS=" & AS1 & "," & _
                    "OptSR=" & SR & "," & _
                    "OptCT=" & CT & "," & _
                    "OptPI=" & PI & "," & _
                    "OptIC=" & IC & "," & _
                    "OptAA=" & AA & ""

        objCmdSql = New OleDbCommand(stSQL, objConnection)
        ' With the table still empty the row is added first, then the update writes it.
        If objCmdSql.ExecuteNonQuery() = 0 Then
            Call New OleDbCommand("INSERT INTO SistemaTSOpzioni (OptTK) VALUES (0)", objConnection).ExecuteNonQuery()
            objCmdSql.ExecuteNonQuery()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Opzioni Salvate.", MsgBoxStyle.Information)

' Unlike the other handlers, this one neither closes the connection nor touches any controls; it
' only reports the error and logs it.
ErrHandle:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

End Class
