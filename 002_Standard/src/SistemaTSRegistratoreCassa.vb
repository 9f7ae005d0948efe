' Makes sure an Access database holds a working table and a history table for each of five
' cash-register device families, then prepares the form when it loads and when it is first shown.
' On Load the OS major version is stored, a SistemaTS folder is created under the startup path
' when missing, and the five TAB routines run one after another. Each routine opens its own Jet
' connection to the file named in Principale.TextBox5, probes its "...Temp" table with a count
' query and, only when that query throws, creates both the Temp table and its "StoricoTemp..."
' companion. On Shown the owner data, year selector, register list and current register are loaded
' in that order before Panel23's scroll bars are set.
Imports System.Net
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer controls declared WithEvents, so handler methods can bind to their events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents PictureBox75 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton49 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox74 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton52 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox78 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents PictureBox77 As System.Windows.Forms.PictureBox
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox83 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton60 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton61 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox84 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox85 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton62 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioButton63 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox63 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton64 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox64 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton65 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox65 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton66 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox66 As System.Windows.Forms.PictureBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox87 As System.Windows.Forms.PictureBox
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents PictureBox89 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox88 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar7 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Public and WithEvents, so code outside the form can reach this WebClient and its events can
    ''' be handled with Handles clauses.
    ''' </summary>
    Public WithEvents TCP00 As WebClient


    ''' <summary>
    ''' Uses a failed query as the test for a missing table: the row count read into RS2 is never
    ''' used, and an empty table still returns 0 and counts as existing. Any exception at all leads
    ''' to the create branch, including a bad database path; in that case the second Open fails too,
    ''' the empty inner Catch swallows it, and the routine returns without raising anything.
    ''' </summary>
    Private Sub TABSmartyTop()

        ' The Jet 4.0 OLE DB provider opens Access .mdb files; the file path is taken as typed in
        ' Principale.TextBox5 and placed directly into the connection string.
        Dim MyMDBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

        Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR3 As OleDbCommand
            Dim ReadSTR3 As OleDbDataReader
            Dim RS2 As Object

            ' When SmartyTopTemp does not exist, ExecuteReader throws here and control jumps to
            ' the Catch block with the connection still open.
            Dim strSQL3 As Object = "SELECT count(ID) FROM SmartyTopTemp"
            cmdSTR3 = New OleDbCommand(strSQL3, MyMDBConn)
            ReadSTR3 = cmdSTR3.ExecuteReader()
            ReadSTR3.Read()
            RS2 = ReadSTR3.Item(0)
            ReadSTR3.Close()

            ' Reached only when the probe succeeds; on failure the connection is closed by the
            ' Finally of the inner Try instead.
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If

        Catch ex As Exception
            ' The two CREATE statements run in order, so if the first fails, the history table is
            ' not created either. Because only the Temp table is probed, a Storico table is
            ' created only together with its Temp table, never on its own.
            Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR4 As OleDbCommand
            Dim AdapterSTR4 As OleDbDataAdapter
            ' ID is an Access autonumber key; Data and Ora are separate Date columns, and
            ' NumeroScontrino is an int.
            Dim strSQL4 As Object = "create table SmartyTopTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmdSTR4 = New OleDbCommand(strSQL4, MyMDBConn)
            ' A CREATE TABLE returns no result set, so ExecuteScalar yields Nothing and the
            ' assigned variable only takes that Nothing; the call is made just to run the
            ' statement.
            AdapterSTR4 = cmdSTR4.ExecuteScalar()
            Dim cmdSTR5 As OleDbCommand
            Dim AdapterSTR5 As OleDbDataAdapter
            ' One row per document: tax code, document number, device number, emission date, a
            ' Double total, an Int in Inviato, operation date, and text columns Protocollo and
            ' CodEsito.
            Dim strSQL5 As Object = "create table StoricoTempSmartyTop (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmdSTR5 = New OleDbCommand(strSQL5, MyMDBConn)
            AdapterSTR5 = cmdSTR5.ExecuteScalar()
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If
            Catch
            Finally
                ' Runs after success or failure of the create steps; closing a connection that is
                ' already closed does nothing, so the earlier Close above does not clash with this
                ' one.
                MyMDBConn.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create steps as TABSmartyTop, applied to MicrelecEdoplusTemp and
    ''' StoricoTempMicrelecEdoplus.
    ''' </summary>
    Private Sub TABMicrelecEdoplus()

        Dim MyMDBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

        Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR3 As OleDbCommand
            Dim ReadSTR3 As OleDbDataReader
            Dim RS2 As Object

            Dim strSQL3 As Object = "SELECT count(ID) FROM MicrelecEdoplusTemp"
            cmdSTR3 = New OleDbCommand(strSQL3, MyMDBConn)
            ReadSTR3 = cmdSTR3.ExecuteReader()
            ReadSTR3.Read()
            RS2 = ReadSTR3.Item(0)
            ReadSTR3.Close()

            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If

        Catch ex As Exception
            Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR4 As OleDbCommand
            Dim AdapterSTR4 As OleDbDataAdapter
            ' Same column layout as the other Temp tables, so rows for every device family share
            ' one shape.
            Dim strSQL4 As Object = "create table MicrelecEdoplusTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmdSTR4 = New OleDbCommand(strSQL4, MyMDBConn)
            AdapterSTR4 = cmdSTR4.ExecuteScalar()
            Dim cmdSTR5 As OleDbCommand
            Dim AdapterSTR5 As OleDbDataAdapter
            Dim strSQL5 As Object = "create table StoricoTempMicrelecEdoplus (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmdSTR5 = New OleDbCommand(strSQL5, MyMDBConn)
            AdapterSTR5 = cmdSTR5.ExecuteScalar()
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If
            Catch
            Finally
                MyMDBConn.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create steps as TABSmartyTop, applied to EditEPMTemp and StoricoTempEditEPM.
    ''' </summary>
    Private Sub TABEditEPM()

        Dim MyMDBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

        Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR3 As OleDbCommand
            Dim ReadSTR3 As OleDbDataReader
            Dim RS2 As Object

            Dim strSQL3 As Object = "SELECT count(ID) FROM EditEPMTemp"
            cmdSTR3 = New OleDbCommand(strSQL3, MyMDBConn)
            ReadSTR3 = cmdSTR3.ExecuteReader()
            ReadSTR3.Read()
            RS2 = ReadSTR3.Item(0)
            ReadSTR3.Close()

            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If

        Catch ex As Exception
            Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR4 As OleDbCommand
            Dim AdapterSTR4 As OleDbDataAdapter
            ' A CREATE failure here, for example because the table already exists after an
            ' unrelated probe error, is swallowed by the empty Catch below.
            Dim strSQL4 As Object = "create table EditEPMTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmdSTR4 = New OleDbCommand(strSQL4, MyMDBConn)
            AdapterSTR4 = cmdSTR4.ExecuteScalar()
            Dim cmdSTR5 As OleDbCommand
            Dim AdapterSTR5 As OleDbDataAdapter
            Dim strSQL5 As Object = "create table StoricoTempEditEPM (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmdSTR5 = New OleDbCommand(strSQL5, MyMDBConn)
            AdapterSTR5 = cmdSTR5.ExecuteScalar()
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If
            Catch
            Finally
                MyMDBConn.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create steps as TABSmartyTop, applied to EmotiqNoteTemp and
    ''' StoricoTempEmotiqNote.
    ''' </summary>
    Private Sub TABEmotiqNote()

        Dim MyMDBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

        Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR3 As OleDbCommand
            Dim ReadSTR3 As OleDbDataReader
            Dim RS2 As Object

            Dim strSQL3 As Object = "SELECT count(ID) FROM EmotiqNoteTemp"
            cmdSTR3 = New OleDbCommand(strSQL3, MyMDBConn)
            ReadSTR3 = cmdSTR3.ExecuteReader()
            ReadSTR3.Read()
            RS2 = ReadSTR3.Item(0)
            ReadSTR3.Close()

            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If

        Catch ex As Exception
            Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR4 As OleDbCommand
            Dim AdapterSTR4 As OleDbDataAdapter
            Dim strSQL4 As Object = "create table EmotiqNoteTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmdSTR4 = New OleDbCommand(strSQL4, MyMDBConn)
            AdapterSTR4 = cmdSTR4.ExecuteScalar()
            Dim cmdSTR5 As OleDbCommand
            Dim AdapterSTR5 As OleDbDataAdapter
            ' Created only when the EmotiqNoteTemp probe fails and its own CREATE just above
            ' succeeded.
            Dim strSQL5 As Object = "create table StoricoTempEmotiqNote (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmdSTR5 = New OleDbCommand(strSQL5, MyMDBConn)
            AdapterSTR5 = cmdSTR5.ExecuteScalar()
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If
            Catch
            Finally
                MyMDBConn.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create steps as TABSmartyTop, applied to SAREMAXTXTemp and
    ''' StoricoTempSAREMAXTX.
    ''' </summary>
    Private Sub TABSAREMAXTX()

        Dim MyMDBConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

        Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR3 As OleDbCommand
            Dim ReadSTR3 As OleDbDataReader
            Dim RS2 As Object

            Dim strSQL3 As Object = "SELECT count(ID) FROM SAREMAXTXTemp"
            cmdSTR3 = New OleDbCommand(strSQL3, MyMDBConn)
            ReadSTR3 = cmdSTR3.ExecuteReader()
            ReadSTR3.Read()
            RS2 = ReadSTR3.Item(0)
            ReadSTR3.Close()

            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If

        Catch ex As Exception
            Try
            If MyMDBConn.State = ConnectionState.Closed Then
                MyMDBConn.Open()
            End If
            Dim cmdSTR4 As OleDbCommand
            Dim AdapterSTR4 As OleDbDataAdapter
            Dim strSQL4 As Object = "create table SAREMAXTXTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmdSTR4 = New OleDbCommand(strSQL4, MyMDBConn)
            AdapterSTR4 = cmdSTR4.ExecuteScalar()
            Dim cmdSTR5 As OleDbCommand
            Dim AdapterSTR5 As OleDbDataAdapter
            Dim strSQL5 As Object = "create table StoricoTempSAREMAXTX (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmdSTR5 = New OleDbCommand(strSQL5, MyMDBConn)
            AdapterSTR5 = cmdSTR5.ExecuteScalar()
            If MyMDBConn.State = ConnectionState.Open Then
                MyMDBConn.Close()
            End If
            Catch
            Finally
                ' Each TAB routine owns and closes its connection, so no connection stays open
                ' between the five calls.
                MyMDBConn.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the form is first displayed, so the folder and tables are in place by the time
    ''' the Shown handler starts loading data.
    ''' </summary>
    Private Sub SistemaTSRegistratoreCassa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the major part of the version number is kept in OSVersion.
        OSVersion = Environment.OSVersion.Version.Major
        ' The folder path is built by plain concatenation, giving StartupPath followed by
        ' \SistemaTS\; the check skips creation when the folder is already there.
        If Not IO.Directory.Exists(Application.StartupPath & "\SistemaTS\") Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\")
        End If

        ' Errors inside each routine's Try blocks are handled there, so a failure for one device
        ' family does not stop the tables of the later ones from being checked and created.
        TABEmotiqNote()
        TABSAREMAXTX()
        TABEditEPM()
        TABSmartyTop()
        TABMicrelecEdoplus()
    End Sub

    ''' <summary>
    ''' Shown fires once, after the form first becomes visible, so these loads run after everything
    ''' done in Load.
    ''' </summary>
    Private Sub SistemaTSRegistratoreCassa_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Called first, before the year and register controls are filled.
        CaricaDatiProprietario()

        ' Setting Value outside the control's Minimum and Maximum throws, so the range of
        ' NumericUpDown4 must include the current year.
        NumericUpDown4.Value = DateTime.Today.Year
        ' The register list is filled before CaricaCassa runs, which keeps this order fixed.
        RiempiComboCasse()
        CaricaCassa()

        ' AutoScroll is enabled after the bars are adjusted. The vertical bar is forced
        ' visible and the horizontal one hidden, so the panel scrolls only vertically.
        Panel23.AutoScroll = False
        Panel23.VerticalScroll.Visible = True
        Panel23.HorizontalScroll.Visible = False
        Panel23.AutoScroll = True


    End Sub



End Class
