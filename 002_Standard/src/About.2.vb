' Fills the About dialog with version and licence text read from the local Access database
' Database.mdb through one shared OleDb connection. On load, controllalicenza opens that
' connection and reads the Licenza, CodiceHD and Sblocco row. A Licenza of -2 shows the licensed
' version; any other value hands over to demo, which reuses the still-open connection to show the
' trial days left. Contact numbers, the version number and the PC serial come from the Principale
' form. Each routine with a handler shows a runtime error in a message box and appends it to
' Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Public Class About
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    Dim SitoWeb As String = "www.torvalio.example"
    ''' <summary>
    ''' These three values are copied from Principale's text boxes once, when this form is
    ''' constructed, so later edits there show only in a newly created About.
    ''' </summary>
    Dim Ncell = Principale.TextBox2.Text.ToString
    Dim Ntel = Principale.TextBox3.Text.ToString
    Dim NtelTEC = Principale.TextBoxTelTec.Text.ToString
    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager
    ''' <summary>
    ''' Length of the trial in days; demo subtracts the days elapsed since DataInstall from it.
    ''' </summary>
    Dim GiorniDemo As Integer = 90

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error GoTo ErrorHandler

        ' A failure to start the site jumps to ErrorHandler, which reports and logs it.
        System.Diagnostics.Process.Start(SitoWeb)

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are not zero-padded, so the timestamp width varies from
            ' line to line.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        controllalicenza()
        LinkLabel1.Focus()
    End Sub

    Private Sub controllalicenza()
        On Error GoTo ErrorHandler
        Dim cmd As OleDb.OleDbCommand
        Dim cnt As New OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        ' The connection opened here stays open, and demo runs its queries on it without opening
        ' it again, so demo must only be called from here.
        objConnection.Open()
        cnt.Connection = objConnection
        Dim strSelect As String = "SELECT Licenza,CodiceHD,Sblocco " & _
        "FROM DatiSoftware WHERE ID=0"
        cmd = New OleDb.OleDbCommand(strSelect, objConnection)

        rdr = cmd.ExecuteReader()
        rdr.Read()
        ' The version text takes fixed positions of this string: for 1234567, the characters 234
        ' are added numerically to 6, giving Versione 240.5.67. A string under seven characters
        ' raises an error that the handler reports.
        Dim num As String = Principale.NumeroVersione.ToString
        ' Only -2 counts as licensed; -1 and every other value take the demo branch below.
        If rdr(0) = -2 Then
            TextBox2.Text = "Versione " & 6 + num.ToString.Substring(1, 3) & "." & num.ToString.Substring(4, 1) & "." & num.ToString.Substring(5, 2) & " " & vbCrLf & "Licenza d'uso valida solo su questo computer " & rdr(1).ToString & "970086 Licenza:" & rdr(2).ToString
            TextBox3.Text = ""
        End If
        If rdr(0) = -1 Then
            Call demo()
        End If
        If rdr(0) <> -2 And rdr(0) <> -1 Then
            Call demo()
        End If
        rdr.Close()

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub demo()
        On Error GoTo ErrorHandler

        Dim cmd As New OleDb.OleDbCommand
        cmd.Connection = objConnection
        Dim strSelect As String = "SELECT NumeroV " & _
        "FROM TABNumeroV WHERE ID=0"
        Dim cmdx As OleDb.OleDbCommand
        cmdx = New OleDb.OleDbCommand(strSelect, objConnection)

        Dim rdrx As OleDb.OleDbDataReader
        rdrx = cmdx.ExecuteReader()
        ' If there is no ID=0 row, reading rdrx(0) raises an error that the handler reports.
        rdrx.Read()
        Dim numversione As Object = rdrx(0)
        rdrx.Close()
        Dim cmdD As OleDb.OleDbCommand
        ' Without a WHERE clause, the first row the query returns supplies the install date.
        strSelect = "SELECT DataInstall " & "FROM DatiSoftware"
        cmdD = New OleDb.OleDbCommand(strSelect, objConnection)
        Dim rdrD As OleDb.OleDbDataReader
        rdrD = cmdD.ExecuteReader()
        rdrD.Read()
        Dim dateDemo As Date
        dateDemo = rdrD(0)
        rdrD.Close()
        Dim result As TimeSpan
        ' Today at midnight minus the install date. Days drops any fraction, so an install 85 days
        ' ago gives 85 elapsed and 5 left.
        result = Date.Now.Date.Subtract(dateDemo)

        ' The remaining days pick the colour: exactly 1 shows red with the singular giorno, under
        ' 11 (zero and negative counts included) shows orange-red, and 11 or more shows green.
        If GiorniDemo - result.Days = 1 Then
            TextBox2.Text = "Versione DEMO " & 6 + numversione.ToString.Substring(1, 3) & "." & numversione.ToString.Substring(4, 1) & "." & numversione.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.Red
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - result.Days & " giorno."
        ElseIf GiorniDemo - result.Days < 11 Then
            TextBox2.Text = "Versione DEMO " & 6 + numversione.ToString.Substring(1, 3) & "." & numversione.ToString.Substring(4, 1) & "." & numversione.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.OrangeRed
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - result.Days & " giorni."
        Else
            TextBox2.Text = "Versione DEMO " & 6 + numversione.ToString.Substring(1, 3) & "." & numversione.ToString.Substring(4, 1) & "." & numversione.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.Green
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - result.Days & " giorni."
        End If

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub About_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' CDbl turns the text into a number, and any non-zero value counts as True, which appends
        ' the workstation number to the window title.
        If CDbl(Principale.TextBoxFOL.Text) Then
            Me.Text = Me.Text & " - Postazione N°" & Principale.TextBoxNegozioFatture.Text
        End If
    End Sub
End Class
