' Replaces the working Access database, and optionally a folder of client images, with copies the
' user picks from disk, and records each import in the Operazioni table. Button1_Click drives the
' flow: when Principale.TextBoxiSystem holds "1" it calls iimporta first, then importa. importa
' backs up the file at the path in Principale.TextBox5 and copies the chosen .mdb over it, then
' runs controlloIMPORT. ImportPics can afterwards swap the Pics folder beside that path. The
' shared objConnection is opened only around each log insert and closed again, and
' Principale.CheckBox1 is inverted by both the click handler and a completed importa.
Imports System
Imports System.IO
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.io.StreamWriter
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ImportDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Jet 4.0 connection to Database.mdb in the application's startup folder. ImportPics and
    ''' importa each open it only when it is Closed and close it afterwards, so between calls it
    ''' stays Closed.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

    ''' <summary>
    ''' Win32 volume query; the serial, maximum component length and file system flags come back
    ''' through the ByRef Integer arguments.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll")> _
    Friend Shared Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
        ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportDB))
        Me.Button1 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DarkOrange
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(112, 31)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(159, 64)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "IMPORTA"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'ImportDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(383, 122)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = "ImportDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Import DataBase"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The information boxes fix the order for the "1" case: the .sql import through iimporta
    ''' always comes before the .mdb import. The image folder is offered after importa returns,
    ''' whether or not the copy happened.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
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

        ' Principale.CheckBox1 is inverted on every click, including when the user cancelled every
        ' dialog.
        If Principale.CheckBox1.Checked = True Then
            Principale.CheckBox1.Checked = False
        Else
            Principale.CheckBox1.Checked = True
        End If
    End Sub


    Private Sub ImportPics()
        Dim U As String
        Dim oDBCmd As OleDbCommand
        Dim dbDataAdapter As OleDbDataAdapter
        Dim result As Object
        ' The stamp has no zero padding and no separators, so hour 1 with minute 15 and hour 11
        ' with minute 5 both give "115". It only makes the backup folder name "PicsOLD…" differ
        ' between runs.
        U = "OLD" & (DateTime.Today.Year).ToString & (DateTime.Today.Month).ToString & (DateTime.Today.Day).ToString & (DateTime.Now.Hour).ToString & (DateTime.Now.Minute).ToString & (DateTime.Now.Second).ToString
        Try
            Dim ChangePath As String
            ' Cancelling the folder picker leaves the existing Pics folder untouched.
            If FolderBrowserDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            ChangePath = FolderBrowserDialog1.SelectedPath
            ' Any selected path containing "Pics" is accepted without asking; the test is
            ' case-sensitive, so a folder named "pics" goes through the confirmation branch.
            If ChangePath.Contains("Pics") Then
                ' The target is the TextBox5 path with "\Database.mdb" removed plus "\Pics", e.g.
                ' "C:\App\Database.mdb" gives "C:\App\Pics". If the text does not contain that
                ' exact suffix, Replace changes nothing and "\Pics" is appended to the whole path.
                If System.IO.Directory.Exists(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") Then
                    ' RenameDirectory takes only a new name, so the old folder stays in the same
                    ' parent as Pics<stamp>. This keeps it as a backup and lets the copy land in a
                    ' fresh Pics folder.
                    My.Computer.FileSystem.RenameDirectory(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", _
                                                            "Pics" & U)
                End If
                ' The True argument overwrites files that already exist in the target.
                My.Computer.FileSystem.CopyDirectory(ChangePath, _
                                                                    Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", True)
            Else
                If MsgBox("Attenzione! La cartella selezionata potrebbe non essere corretta. Comtinuare ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If System.IO.Directory.Exists(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") Then
                        My.Computer.FileSystem.RenameDirectory(Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", _
                                                                "Pics" & U)
                    End If
                    My.Computer.FileSystem.CopyDirectory(ChangePath, _
                                                                    Principale.TextBox5.Text.Replace("\Database.mdb", "") & "\Pics", True)
                Else
                    ' Exiting inside Try still runs Finally. The connection has not been opened
                    ' yet at this point, so nothing is logged.
                    Exit Sub
                End If
            End If
            MsgBox("Importazione delle immagini completata.", MsgBoxStyle.Information)
            'tabella operazioni
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            Dim Utente = Principale.TextBox6.Text
            Dim testo = "Importata Cartella Pics"
            ' Date and time are spliced into the SQL as text in the current culture's format. Only
            ' Utente is bound, through the positional "?" placeholder. OleDb matches parameters by
            ' position, so the "@Utente" name has no effect on binding.
            result = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & testo & "',?);"
            oDBCmd = New OleDbCommand(result, objConnection)
            oDBCmd.Parameters.AddWithValue("@Utente", Utente)
            dbDataAdapter = oDBCmd.ExecuteScalar

            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        Catch ex As Exception
            ' Any failure shows the full exception text, including a failed copy or rename after
            ' some files have already moved; Finally then closes the connection.
            MsgBox("Imp ERROR: " & ex.ToString)
        Finally
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        End Try
    End Sub


    Private Sub importa()
        ' A runtime error anywhere below jumps to ImportErr, which logs the error and closes the
        ' connection, so the rest of the steps are skipped.
        On Error GoTo ImportErr
        Dim oDBCmd As OleDbCommand
        Dim dbDataAdapter As OleDbDataAdapter
        Dim result As Object
        OpenFileDialog1.InitialDirectory = "C:\"
        OpenFileDialog1.Filter = "Text Files (*.mdb)|*.mdb"
        ' The dialog result is not read. On Cancel, FileName keeps the designer value
        ' "OpenFileDialog1", which contains neither "Database" nor "database", so the last Else
        ' branch runs.
        OpenFileDialog1.ShowDialog()
        ' CheckFileExists is the dialog's setting, not a test of the file, so in practice the
        ' choice is accepted on the name check alone.
        If OpenFileDialog1.CheckFileExists = True And (OpenFileDialog1.FileName.Contains("Database") = True Or OpenFileDialog1.FileName.Contains("database") = True) Then
            If MsgBox("ATTENZIONE !!!" & Chr(13) & "Importando questi dati si sovrascriveranno i dati attualmente in uso." & Chr(13) & "PROCEDERE?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Picking the file already in use would copy it onto itself, so that case is
                ' refused with a message. The comparison is an exact string match.
                If OpenFileDialog1.FileName <> Principale.TextBox5.Text Then
                    If System.IO.File.Exists(Principale.TextBox5.Text) = True Then
                        ' Replacing "atabase" matches both "Database" and "database", so
                        ' Database.mdb becomes Database<stamp>Import.mdb next to it. The stamp
                        ' fields are not zero-padded, so hour 9, minute 5, second 3 gives "953"
                        ' and the length varies. Only the file name is changed; folder names
                        ' are kept.
                        System.IO.File.Copy(Principale.TextBox5.Text, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Principale.TextBox5.Text), System.IO.Path.GetFileName(Principale.TextBox5.Text).Replace("atabase", "atabase" & DateTime.Today.Year & DateTime.Today.Month & DateTime.Today.Day & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & "Import")), True)
                    End If

                    ' The working file is overwritten only after the optional backup above has
                    ' been written.
                    System.IO.File.Copy(OpenFileDialog1.FileName, Principale.TextBox5.Text, True)

                    MsgBox("I dati sono stati importati.", MsgBoxStyle.Information)

                    ' The log row goes to the connection's Database.mdb in the startup folder,
                    ' which is opened after the copy.
                    If (objConnection.State = ConnectionState.Closed) Then
                        objConnection.Open()
                    End If

                    Dim Utente = Principale.TextBox6.Text
                    Dim testo = "Importato DB .mdb"
                    result = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & testo & "',?);"
                    oDBCmd = New OleDbCommand(result, objConnection)
                    oDBCmd.Parameters.AddWithValue("@Utente", Utente)
                    dbDataAdapter = oDBCmd.ExecuteScalar

                    If (objConnection.State = ConnectionState.Open) Then
                        objConnection.Close()
                    End If
                    ' Runs only after a completed copy, with the connection already closed.
                    controlloIMPORT()

                    If Principale.CheckBox1.Checked = True Then
                        Principale.CheckBox1.Checked = False
                    Else
                        Principale.CheckBox1.Checked = True
                    End If

                Else
                    MsgBox("Il BataDase che si è scelto di importare" & Chr(13) & "è quello attualmente in uso." & Chr(13) & Chr(13) & "Nessuna operazione compiuta.", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Operazione annullata!", MsgBoxStyle.Information)
                ' This branch closes the form here, and Me.Close below runs again on the same
                ' path.
                Close()
            End If
        Else
            MsgBox("Operazione Annullata!" & Chr(13) & "I dati non sono stati importati.", MsgBoxStyle.Information)
        End If
        Me.Close()


        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

ImportErr:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Error trapping is switched off, so an error in the lines below is raised to the
            ' caller.
            On Error GoTo 0
        End If
        ' An error can occur between Open and Close above, so the connection may still be open
        ' here.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        Exit Sub
    End Sub



    Private Sub ImportDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Runs the five checks in a fixed order, then controllodataPC only when PRIMO is 0. An error
    ''' in any step jumps to controlloIMPORTErr, so the checks after it do not run.
    ''' </summary>
    Private Sub controlloIMPORT()
        On Error GoTo controlloIMPORTErr
        ControlloDB()
        assegnaDatiHardware()
        controlloSecutityDEMO()
        controllaSECliente()
        ControlloUtenti()

        If PRIMO = 0 Then
            controllodataPC()
        End If

        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Same logging as in importa. After On Error GoTo 0 the sub exits, and the error is not passed
' back to importa.
controlloIMPORTErr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            On Error GoTo 0
        End If
        Exit Sub
    End Sub


End Class
