' Part of a Windows Forms window. On load it records the OS major version and makes sure a
' SistemaTS folder exists under the application directory. On first display it downloads a
' certificate file and an XSD schema over HTTP if either is missing beside the executable, then
' sets up dates and colours and calls CaricaDatiProprietario, RiempiTipoDiSpesa, CercaCassa,
' VisualScontrino and VisualXML. Resetstart brings the form back to a starting state by clearing
' inputs, dates, the grid, NewIDL and EsitoID before refreshing the same two views.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Net


Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label25 As Label
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label6 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents DateTimePicker3 As DateTimePicker
    Friend WithEvents Button9 As Button
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox

#Region "TSCLASS"
    ''' <summary>
    ''' Shared client for the two file downloads in the Shown handler, certificate first, then
    ''' schema.
    ''' </summary>
    Public WithEvents TCP00 As WebClient

#End Region


    ''' <summary>
    ''' Blanks the text boxes, unticks CheckBox1, selects RadioButton1, sets both date pickers to
    ''' today, empties DataGridView2 and zeroes NewIDL and EsitoID. VisualScontrino and VisualXML
    ''' run after all of that, so they rebuild from the cleared values, and focus ends on Button6.
    ''' </summary>
    Private Sub Resetstart()
        CancInserimento()
        CancSelezione()
        CercaCassa()
        TextBox20.Text = ""
        TextBox21.Text = ""
        CercaCassa()
        TextBox23.Text = ""
        CheckBox1.Checked = False
        RadioButton1.Checked = True

        TextBox9.Text = ""
        TextBox11.Text = ""
        DateTimePicker1.Value = Date.Today.Date
        DateTimePicker2.Value = Date.Today.Date
        DataGridView2.Rows.Clear()
        NewIDL = 0
        EsitoID = 0
        VisualScontrino()
        VisualXML()
        Button6.Focus()
    End Sub


    Private Sub SistemaTSRapido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Keeps only the major part, for example 10 on Windows 10 or 6 on Vista and 7, which the
        ' Shown handler compares against 5.
        OSVersion = Environment.OSVersion.Version.Major
        ' The path ends with a backslash. CreateDirectory does not fail on an existing folder, so
        ' the check only skips a redundant call.
        If Not Directory.Exists(Application.StartupPath & "\SistemaTS\") Then
            Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\")

        End If
    End Sub

    Private Sub SistemaTSRapido_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Each file is fetched only when absent, so a file already on disk is kept as is. A failed
        ' download shows its message and the form still finishes opening without that file.
        If Not File.Exists(Application.StartupPath & "\SanitelCF.cer") Then
            Try
                Cursor.Current = Cursors.WaitCursor
                ' DownloadFile blocks the UI thread until it ends. The wait cursor is restored on
                ' both the success path and the catch path.
                TCP00.DownloadFile("http://downloads.example/public/Software/SistemaTS/SanitelCF.cer", (Application.StartupPath & "\SanitelCF.cer"))
                Cursor.Current = Cursors.Default
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MessageBox.Show("Impossibile scaricare il certificato SanitelCF.cer: " & ex.Message)
            End Try

        End If
        If Not File.Exists(Application.StartupPath & "\schema.xsd") Then
            Try
                Cursor.Current = Cursors.WaitCursor
                TCP00.DownloadFile("http://downloads.example/public/Software/SistemaTS/schema.xsd", (Application.StartupPath & "\schema.xsd"))
                Cursor.Current = Cursors.Default
                ' The client is disposed only on this path, after the schema has downloaded. When
                ' the schema already exists, or its download throws, this line is not reached.
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MessageBox.Show("Impossibile scaricare lo schema schema.xsd: " & ex.Message)
            End Try

        End If
        ' A major version above 5 means Windows Vista or later, which hides PictureBox6. Major
        ' version 5 or lower shows it.
        If OSVersion > 5 Then
            PictureBox6.Visible = False
        Else
            PictureBox6.Visible = True
        End If
        ' Runs after the downloads, so DateTimePicker3 takes whatever value DateTimePicker1 has at
        ' first display.
        DateTimePicker3.Value = DateTimePicker1.Value
        TextBox8.ForeColor = Drawing.Color.DarkRed
        CaricaDatiProprietario()
        RiempiTipoDiSpesa()
        CercaCassa()
        VisualScontrino()
        VisualXML()

    End Sub

End Class
