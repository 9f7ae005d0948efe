' Builds the invoice form's data side. On load it makes sure a local Access file exists, fetching
' it over HTTP and adding a table when it is missing, and it creates the archive folder tree. When
' the form is shown, it fills the combo boxes with fixed code lists and runs the fill routines,
' including the two PEC readers. PEC credentials and PEC settings each live as one row of
' TORVALIOOpzioni, keyed by Descrizione, with three generic columns Stato1 to Stato3. Every
' routine opens the shared objConnection only when it is closed; the PEC routines close it again,
' but NumeroClienti leaves it open.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox71 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox70 As System.Windows.Forms.CheckBox
    Friend WithEvents Button106 As System.Windows.Forms.Button
    Friend WithEvents Button105 As System.Windows.Forms.Button
    Friend WithEvents Button104 As System.Windows.Forms.Button
    Friend WithEvents Button103 As System.Windows.Forms.Button
    Friend WithEvents Button102 As System.Windows.Forms.Button
    Friend WithEvents Button101 As System.Windows.Forms.Button
    Friend WithEvents Button100 As System.Windows.Forms.Button
    Friend WithEvents CheckBox69 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox68 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox67 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox66 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox65 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox72 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox372 As System.Windows.Forms.TextBox
    Friend WithEvents Label442 As System.Windows.Forms.Label
    Friend WithEvents Label443 As System.Windows.Forms.Label
    Friend WithEvents TextBox371 As System.Windows.Forms.TextBox
    Friend WithEvents Label444 As System.Windows.Forms.Label
    Friend WithEvents Panel129 As System.Windows.Forms.Panel
    Friend WithEvents Button107 As System.Windows.Forms.Button
    Friend WithEvents Button110 As System.Windows.Forms.Button
    Friend WithEvents Button109 As System.Windows.Forms.Button
    Friend WithEvents Button108 As System.Windows.Forms.Button
    Friend WithEvents Button111 As System.Windows.Forms.Button
    Friend WithEvents TextBox373 As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog3 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label445 As System.Windows.Forms.Label
    Friend WithEvents Panel130 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Web client used by FatturePA_Load to fetch the database file when it is not in the startup
    ''' folder.
    ''' </summary>
    Public WithEvents TCP00 As New System.Net.WebClient

    ''' <summary>
    ''' Opens the shared connection if needed and does not close it, so a later caller finds it
    ''' open. Count(*) always yields one row, so the unchecked Read still has a value to return. The
    ''' Integer comes back boxed as Object.
    ''' </summary>
    Public Function NumeroClienti() As Object
        Dim NumeroCl As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim command As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim sql As Object = "SELECT Count(*) FROM Anagrafica"
        command = New OleDbCommand(sql, objConnection)

        reader = command.ExecuteReader()
        reader.Read()
        NumeroCl = reader(0)
        reader.Close()
        Return NumeroCl
    End Function
    ''' <summary>
    ''' Resets the general-data counter to zero. FatturePA_Shown calls this after the first
    ''' numbering fill.
    ''' </summary>
    Private Sub InizializzaDati()
        DatiGeneraliNum = 0
    End Sub

    ''' <summary>
    ''' Only codes 97 to 122 are shifted down by 32, so 97 gives 65 and 122 gives 90. Any other
    ''' code, such as 65 or 8, is returned unchanged, boxed as Object.
    ''' </summary>
    Public Function Maius(ByVal KeyAscii As Integer) As Object
        Dim ax As Object
        ax = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
        Return ax
    End Function

    ''' <summary>
    ''' The download and table creation run only when FTPADB.mdb is missing, so an existing file is
    ''' never replaced.
    ''' </summary>
    Private Sub FatturePA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim urlfile As String

        If File.Exists(Application.StartupPath & "\FTPADB.mdb") = False Then
            Try

                urlfile = "http://downloads.example/public/Software/FTPADB.mdb.zip"
                TCP00.DownloadFile(urlfile, Application.StartupPath & "\FTPADB.mdb")


                Dim sql As Object

                Dim command As OleDb.OleDbCommand
                Dim dataadapter As OleDb.OleDbDataAdapter


                If objConnectionFTPA.State = ConnectionState.Closed Then
                    objConnectionFTPA.Open()
                End If
                ' The table is added to the downloaded file on its own connection,
                ' objConnectionFTPA. Any failure in the download or in this statement goes to the
                ' Catch below.
                sql = "create table FattureElettronicheCorpoSalvaDatiGeneraliCP (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
                command = New OleDbCommand(sql, objConnectionFTPA)
                ' The result of ExecuteScalar carries nothing for a CREATE statement; the call
                ' only runs it.
                dataadapter = command.ExecuteScalar
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If

            Catch ex As Exception
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If
                ' A partly written or unusable file is removed, so the File.Exists check at the
                ' next load fails again and the download is retried.
                If File.Exists(Application.StartupPath & "\FTPADB.mdb") Then
                    File.Delete(Application.StartupPath & "\FTPADB.mdb")
                End If
                MsgBox("Il File necessario per le FtPA non è installato ed, al momento, non è possibile scaricarlo dalla rete!" _
                       & vbCrLf & _
                       "Controllare la connesisone ad internet e riprovare." _
                       & vbCrLf & _
                       "Se il problema persiste contattare il fornitore del software al numero: " & Principale.TextBox3.Text & " oppure " & Principale.TextBox2.Text _
                       & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                ' Me.Close does not leave this handler, so the folder checks after End Try still
                ' run.
                Me.Close()
            End Try
        End If
        ' Builds the archive tree. File later receives .hash files, PdA holds the package folders
        ' and iPdA holds the index folders written by ChiudiPdA. The parent folder is made first,
        ' before its three subfolders.
        If Not System.IO.Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA") Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA")
        End If
        If Not System.IO.Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA\File") Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\File")
        End If
        If Not System.IO.Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA\PdA") Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\PdA")
        End If
        If Not System.IO.Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA") Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\iPdA")
        End If
    End Sub

    ''' <summary>
    ''' The grid and the combo boxes are filled here and not in Load, so this work happens only once
    ''' the form is on screen.
    ''' </summary>
    Private Sub FatturePA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RiempiGrigliaDocumenti()
        RiempiComboIDPaese()
        ComboBox4.Items.Add("SU")
        ComboBox4.Items.Add("SM")
        ComboBox5.Items.Add("LS")
        ComboBox5.Items.Add("LN")
        ComboBox10.Items.Add("CC")
        ComboBox10.Items.Add("TZ")
        ComboBox11.Items.Add("TD01")
        ComboBox11.Items.Add("TD02")
        ComboBox11.Items.Add("TD03")
        ComboBox11.Items.Add("TD04")
        ComboBox11.Items.Add("TD05")
        ComboBox11.Items.Add("TD06")
        RiempiComboDivisa()
        ComboBox13.Items.Add("RT01")
        ComboBox13.Items.Add("RT02")
        Riempicombobox14()
        ComboBox15.Items.Add("NO")
        ComboBox15.Items.Add("SI")
        ' On an untouched combo SelectionStart is 0, so this selects the first item, "NO".
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart
        RiempiCombobox16()
        ComboBox18.Items.Add("SC")
        ComboBox18.Items.Add("MG")
        ComboBox19.Items.Add("")
        ComboBox19.Items.Add("SC")
        ComboBox19.Items.Add("PR")
        ComboBox19.Items.Add("AB")
        ComboBox19.Items.Add("AC")
        ' As above, index 0 selects the empty entry, leaving the field blank by default.
        ComboBox19.SelectedIndex = ComboBox19.SelectionStart
        ComboBox20.Items.Add("EAN")
        ComboBox20.Items.Add("SSC")
        ComboBox20.Items.Add("TARIC")
        ComboBox20.Items.Add("CPV")
        ComboBox20.Items.Add("Codice Art Fornitore")
        ComboBox20.Items.Add("Codice Art Cliente")
        ComboBox21.Items.Add("SC")
        ComboBox21.Items.Add("MG")
        ComboBox22.Items.Add("")
        ComboBox22.Items.Add("SI")
        ' Selects the empty first entry, so the default is no value.
        ComboBox22.SelectedIndex = ComboBox22.SelectionStart
        ComboBox23.Items.Add("Inserire la tipologia del dato")
        ComboBox29.Items.Add("I")
        ComboBox29.Items.Add("D")
        ComboBox29.Items.Add("S")
        ComboBox30.Items.Add("TP01")
        ComboBox30.Items.Add("TP02")
        ComboBox30.Items.Add("TP03")
        RiempiCombobox31()
        RiempiCombobox61()
        RiempiComboboxNatura()
        ComboBox32.Items.Add("")
        ComboBox32.Items.Add("ZIP")
        ComboBox32.Items.Add("RAR")
        ComboBox33.Items.Add("")
        ComboBox33.Items.Add("TXT")
        ComboBox33.Items.Add("XML")
        ComboBox33.Items.Add("PDF")
        ComboBox33.Items.Add("JPEG")
        ComboBox33.Items.Add("TIFF")
        ComboBox33.Items.Add("DOC")
        riempicombonumerazione()
        InizializzaDati()
        CaricaDatiIntestazioneDatiSocietari()
        riempicomboclienti()
        TipTip()
        riempicombonumerazione()
        filtroanno()
        RiempiCredenzialiPEC()
        RiempiImpostazioniPEC()
        AggiornaListaPdA()
        ' TextBox370 gets the same serial that ChiudiPdA writes as SoggettoID.
        TextBox370.Text = Principale.SERIALC.Text
        AggiornaListaiPdA()
    End Sub


    ''' <summary>
    ''' Counts the rows first, so a missing row leaves TextBox347 to TextBox349 as they are instead
    ''' of failing on Read. Only the first matching row is read.
    ''' </summary>
    Private Sub RiempiImpostazioniPEC()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        Dim command As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader

        Dim num As Integer

        ' The key is a fixed literal, so no parameter is needed.
        sql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        command = New OleDbCommand(sql, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        num = reader(0)
        reader.Close()

        If num > 0 Then
            sql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
            Dim command2 As OleDb.OleDbCommand
            Dim reader2 As OleDb.OleDbDataReader
            command2 = New OleDbCommand(sql, objConnection)
            reader2 = command2.ExecuteReader
            reader2.Read()
            TextBox347.Text = reader2(0).ToString
            TextBox348.Text = reader2(1).ToString
            TextBox349.Text = reader2(2).ToString
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads the credentials in the same way. Stato1, Stato2 and Stato3 map to TextBox342,
    ''' TextBox343 and TextBox341, in that order, and SaveCredenzialiPEC uses the same mapping.
    ''' </summary>
    Private Sub RiempiCredenzialiPEC()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        Dim command As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader

        Dim num As Integer

        sql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        command = New OleDbCommand(sql, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        num = reader(0)
        reader.Close()

        ' With no saved row, the three boxes keep their designer values.
        If num > 0 Then
            sql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
            Dim command2 As OleDb.OleDbCommand
            Dim reader2 As OleDb.OleDbDataReader
            command2 = New OleDbCommand(sql, objConnection)
            reader2 = command2.ExecuteReader
            reader2.Read()
            TextBox342.Text = reader2(0).ToString
            TextBox343.Text = reader2(1).ToString
            TextBox341.Text = reader2(2).ToString
            reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Replaces the credentials row. Deleting every row with this key and then inserting one leaves
    ''' exactly one row, so the reader's first row is the saved one.
    ''' </summary>
    Private Sub SaveCredenzialiPEC()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql, sql1 As Object
        Dim command, command1 As OleDb.OleDbCommand
        Dim dataadapter, dataadapter1 As OleDb.OleDbDataAdapter

        sql = "DELETE * FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        command = New OleDbCommand(sql, objConnection)
        dataadapter = command.ExecuteScalar

        ' OleDb binds "?" by position and ignores the "@" names. The AddWithValue calls must
        ' therefore follow Stato1, Stato2, Stato3, which take TextBox342, TextBox343 and
        ' TextBox341.
        sql1 = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('CredenzialiPEC',?,?,?)"
        command1 = New OleDbCommand(sql1, objConnection)
        command1.Parameters.AddWithValue("@Stato1", TextBox342.Text)
        command1.Parameters.AddWithValue("@Stato2", TextBox343.Text)
        command1.Parameters.AddWithValue("@Stato3", TextBox341.Text)
        dataadapter1 = command1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Same delete-then-insert pattern for the settings row, kept in TextBox347 to TextBox349.
    ''' </summary>
    Private Sub SaveImpostazioniPEC()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql, sql1 As Object
        Dim command, command1 As OleDb.OleDbCommand
        Dim dataadapter, dataadapter1 As OleDb.OleDbDataAdapter

        sql = "DELETE * FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        command = New OleDbCommand(sql, objConnection)
        dataadapter = command.ExecuteScalar

        ' The parameter order matches the one RiempiImpostazioniPEC reads back: Stato1 to
        ' TextBox347, Stato2 to TextBox348, Stato3 to TextBox349.
        sql1 = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('ImpostazioniPEC',?,?,?)"
        command1 = New OleDbCommand(sql1, objConnection)
        command1.Parameters.AddWithValue("@Stato1", TextBox347.Text)
        command1.Parameters.AddWithValue("@Stato2", TextBox348.Text)
        command1.Parameters.AddWithValue("@Stato3", TextBox349.Text)
        dataadapter1 = command1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub

End Class
