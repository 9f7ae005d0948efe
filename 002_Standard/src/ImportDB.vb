' Replaces the application's Access database, and optionally its customer picture folder, with
' copies the user picks, then logs each import in the Operazioni table and re-runs checks against
' the new data. Button1_Click drives the flow. importa backs up the current file, then copies the
' chosen .mdb over the path held in Principale.TextBox5. ImportPics puts a new Pics folder beside
' it and keeps the old folder under a timestamped name. Both write their log row through the
' shared objConnection, opening it only if closed and closing it afterwards, and a confirmed
' database copy then runs controlloIMPORT's checks in a fixed order.
Imports System.Data.OleDb
Imports <xmlns:ns="http://schemas.microsoft.com/exchange/services/2006/messages">
Imports System.Runtime.InteropServices
Partial Public Class ImportDB
    ''' <summary>
    ''' The connection always points at Database.mdb in the executable's folder, not at the path in
    ''' Principale.TextBox5, so log rows and hardware data go to that file; each method opens it on
    ''' demand and closes it before leaving.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    ''' <summary>
    ''' Field initializers run when the form instance is created, so this keeps TextBox2's text at
    ''' that moment, not later edits.
    ''' </summary>
    Dim numtel As String = Principale.TextBox2.Text.ToString
    ''' <summary>
    ''' The serial number comes back through the ByRef lpVolumeSerialNumber; the two String buffers
    ''' must already be as long as the sizes passed, because the call writes into them.
    ''' </summary>
    Friend Declare Function GetVolumeInformation Lib "kernel32.dll" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Boolean
    ''' <summary>
    ''' PRIMO starts at 1, so controlloIMPORT runs controllodataPC only once something sets this to
    ''' 0.
    ''' </summary>
    Dim PRIMO As Integer = 1
    Dim GiorniDemo As Integer = 90
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' When TextBoxiSystem holds "1", iimporta runs before importa, each announced by a
        ' numbered message box; otherwise only the .mdb import runs. The picture prompt follows
        ' either way.
        If Principale.TextBoxiSystem.Text = "1" Then
            MsgBox("1) Importare il file .sql", MsgBoxStyle.Information)
            iimporta()
            MsgBox("2) Importare il file .mdb", MsgBoxStyle.Information)
            importa()
            If MsgBox("Importare anche la cartella immagini clienti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ImportPics()
            End If
        Else
            importa()
            If MsgBox("Importare anche la cartella immagini clienti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ImportPics()
            End If
        End If
        ' Flipping the value rather than setting it makes the Checked value change, and so raises
        ' CheckedChanged on Principale.CheckBox1, every time the button runs.
        If Principale.CheckBox1.Checked Then
            Principale.CheckBox1.Checked = False
        Else
            Principale.CheckBox1.Checked = True
        End If
    End Sub
    Private Sub ImportPics()
        ' Parts are joined without zero padding, so month 3, day 5 and 9:07:02 add "35972" after
        ' the year; the stamp names the folder set aside and only changes from one second to the
        ' next.
        Dim Data As String = "OLD" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
        Dim newpath As String
        Try
            If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            newpath = FolderBrowserDialog1.SelectedPath
            ' Contains is case-sensitive, so a folder named "pics" also triggers the warning; the
            ' user may still go on.
            If Not newpath.Contains("Pics") Then
                If MsgBox("Attenzione! La cartella selezionata potrebbe non essere corretta. Comtinuare ugualmente?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
            ' The target is TextBox5's path with "\Database.mdb" removed, so Pics sits beside the
            ' database file; an existing folder is renamed to "PicsOLD…" rather than overwritten,
            ' keeping the old pictures.
            If System.IO.Directory.Exists(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") Then
                My.Computer.FileSystem.RenameDirectory(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", "Pics" & Data)
            End If
            ' The True flag lets files with the same name be overwritten in the fresh folder.
            My.Computer.FileSystem.CopyDirectory(newpath, Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", True)
            MsgBox("Importazione delle immagini completata.", MsgBoxStyle.Information)
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim modificatoda As String = Principale.TextBox6.Text
            Dim Testo As String = "Importata Cartella Pics"
            ' Only Utente is a parameter; OleDb binds "?" placeholders by position, so the name
            ' "@Utente" plays no part in matching. Ora is unpadded, so 9:07 is stored as "9:7".
            Dim Accodamento As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Date.Now.Date & "','" & Date.Now.Hour & ":" & Date.Now.Minute & "','" & Testo & "',?);"
            Dim Comand As New OleDbCommand(Accodamento, objConnection)
            Comand.Parameters.AddWithValue("@Utente", modificatoda)
            Dim adapter As OleDbDataAdapter = Comand.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox("Imp ERROR: " & ex.ToString)
        End Try
    End Sub
    Private Sub importa()
        ' Every exit, normal or failed, passes through Err_Renamed; Err.Number is 0 on the normal
        ' path, so the handler just returns.
        On Error GoTo Err_Renamed
        OpenFileDialog1.InitialDirectory = "C:\"
        OpenFileDialog1.Filter = "MDB Files (*.mdb)|*.mdb"
        ' The dialog result isn't checked; on cancel FileName keeps its previous value (empty the
        ' first time), so the name test below decides.
        OpenFileDialog1.ShowDialog()
        ' CheckFileExists is the dialog's setting, not a test of the file; what filters here is
        ' that the name contains "Database" or "database".
        If OpenFileDialog1.CheckFileExists And (OpenFileDialog1.FileName.Contains("Database") Or OpenFileDialog1.FileName.Contains("database")) Then
            If MsgBox("ATTENZIONE !!!" & vbCr & "Importando questi dati si sovrascriveranno i dati attualmente in uso." & vbCr & "PROCEDERE?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The two full paths are compared as plain strings, so only an identical string is
                ' refused.
                If OpenFileDialog1.FileName <> Principale.TextBox5.Text Then
                    If System.IO.File.Exists(Principale.TextBox5.Text) Then
                        ' The current file is copied first so the overwrite below can be undone.
                        ' Every "atabase" in the file name gets the timestamp, folder names
                        ' excluded, so "…\Database.mdb" becomes "…\Database<stamp>Import.mdb".
                        System.IO.File.Copy(Principale.TextBox5.Text, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Principale.TextBox5.Text), System.IO.Path.GetFileName(Principale.TextBox5.Text).Replace("atabase", "atabase" & Date.Today.Year & Date.Today.Month & Date.Today.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & "Import")), True)
                    End If
                    ' Overwrites the live database; the backup above holds the previous data.
                    System.IO.File.Copy(OpenFileDialog1.FileName, Principale.TextBox5.Text, True)
                    MsgBox("I dati sono stati importati.", MsgBoxStyle.Information)
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    Dim modificatoda As String = Principale.TextBox6.Text
                    Dim Testo As String = "Importato DB .mdb"
                    Dim Accodamento As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Date.Now.Date & "','" & Date.Now.Hour & ":" & Date.Now.Minute & "','" & Testo & "',?);"
                    Dim Comand As New OleDbCommand(Accodamento, objConnection)
                    Comand.Parameters.AddWithValue("@Utente", modificatoda)
                    Dim adapter As OleDbDataAdapter = Comand.ExecuteScalar
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                    ' Runs only after a confirmed copy, so the checks see the imported data.
                    controlloIMPORT()
                    If Principale.CheckBox1.Checked Then
                        Principale.CheckBox1.Checked = False
                    Else
                        Principale.CheckBox1.Checked = True
                    End If
                Else
                    MsgBox("Il BataDase che si è scelto di importare" & vbCr & "è quello attualmente in uso." & vbCr & vbCr & "Nessuna operazione compiuta.", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Operazione annullata!", MsgBoxStyle.Information)
                ' Both this cancel branch and the normal end close the form, then fall into the
                ' label below.
                Me.Close()
            End If
        Else
            MsgBox("Operazione Annullata!" & vbCr & "I dati non sono stati importati.", MsgBoxStyle.Information)
        End If
        Me.Close()
Err_Renamed:
        ' Any nonzero error number converts to True; the message is shown and a line is appended
        ' to Error.log beside the executable.
        If Err.Number Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub ImportDB_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' The checks run in this order under one handler: an error raised out of any call jumps to
    ''' err_Renamed, and the calls after it are skipped.
    ''' </summary>
    Private Sub controlloIMPORT()
        On Error GoTo err_Renamed
        ControlloDB()
        assegnaDatiHardware()
        controlloSecutityDEMO()
        controllaSECliente()
        ControlloUtenti()
        If PRIMO = 0 Then
            controllodataPC()
        End If
err_Renamed:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub controllodataPC()
        On Error GoTo err_Renamed
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' This reads the newest logged Data. With an empty Operazioni, Read finds no row,
        ' reader(0) raises, and the handler closes the connection and logs it.
        Dim Sql As String = "SELECT Data,ID FROM Operazioni ORDER BY Data DESC"
        Dim Comand As New OleDbCommand(Sql, objConnection)
        Dim reader As OleDbDataReader = Comand.ExecuteReader
        reader.Read()
        Dim Data As Date = reader(0)
        Dim ID As Integer = reader(1)
        reader.Close()
        ' A newest log date later than today suggests the computer clock is set back; the user is
        ' only warned and nothing is changed.
        If Data > Date.Today Then
            MsgBox("ATTENZIONE!!!" & vbCr & "La data impostata sul computer in uso potrebbe non essere corretta." & vbCr & Date.Today & vbCr & "Si prega di controllare al fine di evitare errori.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
err_Renamed:
        If Err.Number Then
            ' Closing here too keeps a failure between open and the normal close from leaving the
            ' connection open for the next method.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    Private Sub assegnaDatiHardware()
        On Error GoTo Err_Renamed
        Dim sSysInfo As String
        Dim VolumeSerialNo As Integer
        Dim count As Integer
        Dim reader As OleDbDataReader
        Dim Comand As OleDbCommand
        Dim stringa As String
        Dim sVolName As String = Space(255)
        sSysInfo = Space(255)
        ' The return value isn't checked; if the call fails, VolumeSerialNo keeps 0. The serial is
        ' a 32-bit unsigned value read into a signed Integer, so serials from &H80000000 up are
        ' stored as negative numbers.
        Dim RetVal As Integer = GetVolumeInformation("C:\", sVolName, 255, VolumeSerialNo, 0, 0, sSysInfo, 255)
        Dim Operazione As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Operazione.Connection = objConnection
        stringa = "SELECT count(*) FROM DatiHardware"
        Comand = New OleDbCommand(stringa, objConnection)
        reader = Comand.ExecuteReader
        reader.Read()
        ' This counts every row, not just the row with ID 0.
        count = reader(0)
        reader.Close()
        ' With no rows, one row with ID 0 is inserted with the serial as quoted text; otherwise
        ' only the row with ID 0 is updated, so a table whose rows lack ID 0 keeps its old values.
        If count = 0 Then
            stringa = "INSERT INTO DatiHardware (ID,CodiceHD) VALUES (0,'" & VolumeSerialNo & "')"
            Dim Comand2 As New OleDbCommand(stringa, objConnection)
            Dim adapter2 As OleDbDataAdapter = Comand2.ExecuteScalar
        Else
            stringa = "UPDATE DatiHardware SET CodiceHD=" & VolumeSerialNo & " WHERE ID = 0"
            Dim Comand3 As New OleDbCommand(stringa, objConnection)
            Dim adapter3 As OleDbDataAdapter = Comand3.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Renamed:
        If Err.Number Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub


End Class
