' Turns menu modules on or off from an activation string, and keeps the local database and support
' files up to date. AttivazioneModulare reads the activation string, the hardware code and the
' unlock string, then hands them to the six Modulo methods. Each method checks one fixed
' three-character slice and enables its menus; PermessoStraordinarioDiUtilizzo can enable them
' anyway. ControlloMySql, which depends on the goods menu state, runs after them. AggiornaDB picks
' the upgrade chain from a version number. Its helpers probe a table with SELECT count(*) and
' build the missing structure when that query throws.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web.UI
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Math
Imports System.Object
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.Net
Imports System.ServiceModel
Imports System.IO.Compression

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by ControlloMySql right after ConnessioneInternet runs.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean

    ''' <summary>
    ''' Does nothing when MySql.Data.dll is already present. Otherwise BackgroundWorker3 starts only
    ''' if Connessione is True and one of the low three bits of StatoInternet is set; for example, 8
    ''' And 7 gives 0, so that case goes to the warning. The IsBusy test avoids a second
    ''' RunWorkerAsync while the worker runs. The warning shows once per run (controlloMySqlN) and
    ''' disables the goods menu.
    ''' </summary>
    Private Sub ControlloMySql()
        If File.Exists(Application.StartupPath & "\MySql.Data.dll") Then

        Else
            ConnessioneInternet()
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                If Not BackgroundWorker3.IsBusy Then
                    BackgroundWorker3.RunWorkerAsync()
                End If

            Else
                If controlloMySqlN = 0 Then
                    MsgBox("ATTENZIONE!!!" & vbCr & "Impossibile trovare il file MySql.Data.dll" & vbCr & "Il menu merce sarà inattivo." & vbCr & vbCr & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & "oppure contattare il fornitore al numero " & NumeroAssistenza, MsgBoxStyle.Critical)
                    MerceToolStripMenuItem.Enabled = False
                    controlloMySqlN = 1
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the FattureElettroniche folder if needed and downloads schema.xsd only when it is
    ''' missing, using TCP00F synchronously.
    ''' </summary>
    Private Sub DownloadSCHEMA_FTPA()
        If Not System.IO.Directory.Exists(Application.StartupPath & "\" & "FattureElettroniche" & "\") Then System.IO.Directory.CreateDirectory( _
             Application.StartupPath & "\" & "FattureElettroniche" & "\")

        If System.IO.File.Exists(Application.StartupPath & "\" & "FattureElettroniche" & "\" & "schema.xsd") Then
        Else
            Dim serverUri As String
            serverUri = "http://www.updates.example/public/Software/TORVALIOFattureElettroniche/schema.xsd"
            TCP00F.DownloadFile(serverUri, Application.StartupPath & "\" & "FattureElettroniche" & "\" & "schema.xsd")
        End If
    End Sub

    ''' <summary>
    ''' Overwrites MySql.Data.dll in the program folder with a synchronous download through TCP00.
    ''' </summary>
    Private Sub download1()
        Dim serverUri As String
        serverUri = "http://www.updates.example/public/Software/MySql.Data.dll"
        TCP00.DownloadFile(serverUri, Application.StartupPath & "\" & "MySql.Data.dll")

    End Sub



    ''' <summary>
    ''' Downloads the executable, then writes an empty LorviTia4.txt. File.Create is Shared, so
    ''' calling it through the unassigned F works. Closing the returned stream at once leaves the
    ''' file empty and not held open.
    ''' </summary>
    Private Sub download2()
        Dim serverUri As String
        serverUri = "http://www.updates.example/public/Software/LorviTia.exe"
        TCP00.DownloadFile(serverUri, Application.StartupPath & "\" & "LorviTia.exe")


        Dim F As System.IO.File
        F.Create(Application.StartupPath & "\" & "LorviTia4.txt").Close()
    End Sub

    ''' <summary>
    ''' Runs only when controlloDEMO returns True. Inno is the number of Table19 rows marked
    ''' JAZZ/INNO: above 0, the stored activation string is used; at 0, the module checks run only
    ''' for installs dated after a fixed cutoff. Otherwise no Modulo method runs and the menus keep
    ''' their current state.
    ''' </summary>
    Private Sub AttivazioneModulare()
        If controlloDEMO() = True Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'controllo inno
            Dim InnoSQL As String
            Dim Inno As Integer
            Dim commandINNO As OleDbCommand
            Dim readerINNO As OleDbDataReader

            InnoSQL = "SELECT Count(*) FROM Table19 WHERE (CODICE='JAZZ' AND CampoA5='INNO')"
            commandINNO = New OleDbCommand(InnoSQL, objConnection)
            readerINNO = commandINNO.ExecuteReader
            readerINNO.Read()
            Inno = CInt(readerINNO(0))
            readerINNO.Close()

            InnoSQL = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
            Dim commandINNO2 As OleDbCommand
            Dim readerINNO2 As OleDbDataReader
            commandINNO2 = New OleDbCommand(InnoSQL, objConnection)
            readerINNO2 = commandINNO2.ExecuteReader
            Dim DateFattura As Date
            readerINNO2.Read()
            ' DataInstall is read as text and converted with CDate, so a missing or unparsable
            ' value raises here before any module check.
            DateFattura = CDate(readerINNO2(0).ToString)
            readerINNO2.Close()

            'INNO
            If Inno > 0 Then
                InnoSQL = "SELECT Note1 FROM Table19 WHERE (CODICE='JAZZ' AND CampoA5='INNO')"
                Dim commandINNO3 As OleDbCommand
                Dim readerINNO3 As OleDbDataReader
                commandINNO3 = New OleDbCommand(InnoSQL, objConnection)
                readerINNO3 = commandINNO3.ExecuteReader

                InnoSQL = "SELECT CodiceHD FROM DatiHardware"
                Dim command4 As OleDbCommand
                command4 = New OleDbCommand(InnoSQL, objConnection)
                Dim reader4 As OleDbDataReader
                reader4 = command4.ExecuteReader

                InnoSQL = "SELECT Sblocco FROM DatiSoftware"
                Dim command5 As OleDbCommand
                command5 = New OleDbCommand(InnoSQL, objConnection)
                Dim reader5 As OleDbDataReader
                reader5 = command5.ExecuteReader

                readerINNO3.Read()
                reader4.Read()
                reader5.Read()

                Dim Stringa As String = ""

                ' The slowest slice, in ModuloContabilità, reads characters 15 to 17, so the
                ' stored string must have at least 18 characters. Anything of 17 or fewer is
                ' replaced by the fixed 20-character string.
                If readerINNO3(0).ToString.Length > 17 Then
                    Stringa = readerINNO3(0).ToString
                Else
                    Stringa = "12345678901234567890"
                End If

                ' TextModuliN = "1" means the text in TextModuli is used once in place of the
                ' stored string. The flag is reset so that the next run goes back to Note1.
                If TextModuliN.Text = "1" Then
                    Stringa = TextModuli.Text
                    TextModuliN.Text = "0"
                End If

                ' ModuloMerceMagazzino must run before ModuloContabilità, which reads the Merce
                ' value it sets.
                ModuloMultiAccount(Stringa, reader4(0).ToString, reader5(0).ToString)
                ModuloAnagrafica(Stringa, reader4(0).ToString, reader5(0).ToString)
                ModuloScadenzario(Stringa, reader4(0).ToString, reader5(0).ToString)
                ModuloMerceMagazzino(Stringa, reader4(0).ToString, reader5(0).ToString)
                ModuloOrdinazioniPreventivi(Stringa, reader4(0).ToString, reader5(0).ToString)
                ModuloContabilità(Stringa, reader4(0).ToString, reader5(0).ToString)

                ' ControlloMySql runs after the goods modules have been set. This way its warning
                ' path, which disables the goods menu, has the last word when MySql.Data.dll is
                ' missing.
                ControlloMySql()

                readerINNO3.Close()
                reader4.Close()
                reader5.Close()

            Else
                'Nuovi Utenti fatturati dopo il 06/06/2011
                If DateFattura > CDate("06/06/2011") Then
                    InnoSQL = "SELECT CodiceHD FROM DatiHardware"
                    Dim command4 As OleDbCommand
                    command4 = New OleDbCommand(InnoSQL, objConnection)
                    Dim reader4 As OleDbDataReader
                    reader4 = command4.ExecuteReader

                    InnoSQL = "SELECT Sblocco FROM DatiSoftware"
                    Dim command5 As OleDbCommand
                    command5 = New OleDbCommand(InnoSQL, objConnection)
                    Dim reader5 As OleDbDataReader
                    reader5 = command5.ExecuteReader

                    reader4.Read()
                    reader5.Read()

                    ' With 20 spaces, the third character of each slice is a space and never
                    ' equals its required letter. So in this branch each module is enabled only
                    ' through PermessoStraordinarioDiUtilizzo.
                    ModuloMultiAccount("                    ", reader4(0).ToString, reader5(0).ToString)
                    ModuloAnagrafica("                    ", reader4(0).ToString, reader5(0).ToString)
                    ModuloScadenzario("                    ", reader4(0).ToString, reader5(0).ToString)
                    ModuloMerceMagazzino("                    ", reader4(0).ToString, reader5(0).ToString)
                    ModuloOrdinazioniPreventivi("                    ", reader4(0).ToString, reader5(0).ToString)
                    ModuloContabilità("                    ", reader4(0).ToString, reader5(0).ToString)
                    reader4.Close()
                    reader5.Close()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses characters 0 to 2 of Stringa. Across the six methods, HD is indexed up to 4 and Lic up
    ''' to 5, so shorter values make Substring throw. For example, a slice "XYA" with HD(2) = "X"
    ''' and Lic(5) = "Y" enables the item.
    ''' </summary>
    Private Sub ModuloMultiAccount(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim ACC As String = Stringa.Substring(0, 3)
        'MultiAccount
        If ACC.Substring(0, 1) = HD.Substring(2, 1) And ACC.Substring(1, 1) = Lic.Substring(5, 1) And ACC.Substring(2, 1) = "A" Then
            ToolStripMenuItem46.Enabled = True
        Else
            ToolStripMenuItem46.Enabled = False
        End If
        If PermessoStraordinarioDiUtilizzo("MultiAccount") Then ToolStripMenuItem46.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses characters 3 to 5, matched against HD(3), Lic(4) and "S". The six registry menus are
    ''' always switched together.
    ''' </summary>
    Private Sub ModuloAnagrafica(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim Anag As String = Stringa.Substring(3, 3)
        'Anagrafica
        If Anag.Substring(0, 1) = HD.Substring(3, 1) And Anag.Substring(1, 1) = Lic.Substring(4, 1) And Anag.Substring(2, 1) = "S" Then
            ClientiToolStripMenuItem1.Enabled = True
            AnagraficaFornitoriToolStripMenuItem.Enabled = True
            AnagraficaDipendentiToolStripMenuItem.Enabled = True
            AnagraficaRappresentatiToolStripMenuItem.Enabled = True
            RubricaTelefonicaToolStripMenuItem.Enabled = True
            InviaEmailToolStripMenuItem.Enabled = True
        Else
            ClientiToolStripMenuItem1.Enabled = False
            AnagraficaFornitoriToolStripMenuItem.Enabled = False
            AnagraficaDipendentiToolStripMenuItem.Enabled = False
            AnagraficaRappresentatiToolStripMenuItem.Enabled = False
            RubricaTelefonicaToolStripMenuItem.Enabled = False
            InviaEmailToolStripMenuItem.Enabled = False
        End If
        If PermessoStraordinarioDiUtilizzo("Anagrafica") Then
            ClientiToolStripMenuItem1.Enabled = True
            AnagraficaFornitoriToolStripMenuItem.Enabled = True
            AnagraficaDipendentiToolStripMenuItem.Enabled = True
            AnagraficaRappresentatiToolStripMenuItem.Enabled = True
            RubricaTelefonicaToolStripMenuItem.Enabled = True
            InviaEmailToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses characters 6 to 8, matched against HD(4), Lic(3) and "K".
    ''' </summary>
    Private Sub ModuloScadenzario(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim Scad As String = Stringa.Substring(6, 3)
        'Scadenzario
        If Scad.Substring(0, 1) = HD.Substring(4, 1) And Scad.Substring(1, 1) = Lic.Substring(3, 1) And Scad.Substring(2, 1) = "K" Then
            ScadenzarioToolStripMenuItem.Enabled = True
            ScadenzarioToolStripMenuItem1.Enabled = True
        Else
            ScadenzarioToolStripMenuItem.Enabled = False
            ScadenzarioToolStripMenuItem1.Enabled = False
        End If
        If PermessoStraordinarioDiUtilizzo("Scadenzario") Then
            ScadenzarioToolStripMenuItem.Enabled = True
            ScadenzarioToolStripMenuItem1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses characters 9 to 11, matched against HD(2), Lic(2) and "2". Merce records the result for
    ''' ModuloContabilità. A failed match disables only four items and leaves the other goods items
    ''' as they were. ToolStripMenuItem2 is always disabled here and can be enabled again only by
    ''' ModuloContabilità.
    ''' </summary>
    Private Sub ModuloMerceMagazzino(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim MerMag As String = Stringa.Substring(9, 3)
        'ModuloMerceMagazzino
        If MerMag.Substring(0, 1) = HD.Substring(2, 1) And MerMag.Substring(1, 1) = Lic.Substring(2, 1) And MerMag.Substring(2, 1) = "2" Then
            MerceToolStripMenuItem.Enabled = True
            CaricoToolStripMenuItem.Enabled = True
            MagazzinoToolStripMenuItem.Enabled = True
            ModificaMerceToolStripMenuItem.Enabled = True
            ScaricoToolStripMenuItem.Enabled = True
            SpostamentiToolStripMenuItem.Enabled = True
            RicercaToolStripMenuItem.Enabled = True
            StoricoMerceToolStripMenuItem.Enabled = True
            StatisticheMerceToolStripMenuItem.Enabled = True
            AggiornamentoListiniToolStripMenuItem.Enabled = True
            SfogliaListiniToolStripMenuItem.Enabled = True
            ToolStripMenuItem1.Enabled = True
            ToolStripMenuItem2.Enabled = False
            Merce = 1
            RiceraOnLineToolStripMenuItem.Enabled = True
        Else
            MerceToolStripMenuItem.Enabled = False
            MagazzinoToolStripMenuItem.Enabled = False
            ToolStripMenuItem2.Enabled = False
            RiceraOnLineToolStripMenuItem.Enabled = False
            Merce = 0
        End If
        If PermessoStraordinarioDiUtilizzo("MerceMagazzino") Then
            MerceToolStripMenuItem.Enabled = True
            CaricoToolStripMenuItem.Enabled = True
            MagazzinoToolStripMenuItem.Enabled = True
            ModificaMerceToolStripMenuItem.Enabled = True
            ScaricoToolStripMenuItem.Enabled = True
            SpostamentiToolStripMenuItem.Enabled = True
            RicercaToolStripMenuItem.Enabled = True
            StoricoMerceToolStripMenuItem.Enabled = True
            StatisticheMerceToolStripMenuItem.Enabled = True
            AggiornamentoListiniToolStripMenuItem.Enabled = True
            SfogliaListiniToolStripMenuItem.Enabled = True
            ToolStripMenuItem1.Enabled = True
            ToolStripMenuItem2.Enabled = False
            Merce = 1
            RiceraOnLineToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses characters 12 to 14, matched against HD(3), Lic(1) and "V".
    ''' </summary>
    Private Sub ModuloOrdinazioniPreventivi(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim OrdPre As String = Stringa.Substring(12, 3)
        'ModuloOrdinazioniPreventivi
        If OrdPre.Substring(0, 1) = HD.Substring(3, 1) And OrdPre.Substring(1, 1) = Lic.Substring(1, 1) And OrdPre.Substring(2, 1) = "V" Then
            OrdinazioniToolStripMenuItem.Enabled = True
            ToolStripMenuItem5.Enabled = True
        Else
            OrdinazioniToolStripMenuItem.Enabled = False
            ToolStripMenuItem5.Enabled = False
        End If
        If PermessoStraordinarioDiUtilizzo("OrdinazioniPreventivi") Then
            OrdinazioniToolStripMenuItem.Enabled = True
            ToolStripMenuItem5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses characters 15 to 17, matched against HD(4), Lic(0) and "B". ToolStripMenuItem2 is
    ''' enabled only when this match passes and Merce is 1. The special permission enables
    ''' FatturazioneToolStripMenuItem1 but not ToolStripMenuItem2.
    ''' </summary>
    Private Sub ModuloContabilità(ByVal Stringa As String, ByVal HD As String, ByVal Lic As String)
        Dim Cont As String = Stringa.Substring(15, 3)
        'Modulo Contabilità
        If Cont.Substring(0, 1) = HD.Substring(4, 1) And Cont.Substring(1, 1) = Lic.Substring(0, 1) And Cont.Substring(2, 1) = "B" Then
            FatturazioneToolStripMenuItem1.Enabled = True
            'Stampa
            If Merce = 1 Then
                ToolStripMenuItem2.Enabled = True
            Else
                ToolStripMenuItem2.Enabled = False
            End If
        Else
            FatturazioneToolStripMenuItem1.Enabled = False
        End If
        If PermessoStraordinarioDiUtilizzo("Contabilità") Then
            FatturazioneToolStripMenuItem1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' NumerazioneV starts at 1000001 and becomes the second column of the first TABNumeroV row
    ''' when the table has rows. Above 1000191 only AggiornaDB002 runs; for example, 1000200 skips
    ''' AggiornaDB001. A value of 1000150, or an empty table, runs AggiornaDB001 and then
    ''' AggiornaDB002.
    ''' </summary>
    Public Sub AggiornaDB()
        Dim command1 As OleDbCommand
        Dim reader1 As OleDbDataReader
        Dim NumerazioneV As Integer = 1000001

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim sql2, sqlD
        sql2 = "SELECT count(*) FROM TABNumeroV"
        command1 = New OleDbCommand(sql2, objConnection)
        reader1 = command1.ExecuteReader
        reader1.Read()
        sqlD = reader1(0)
        reader1.Close()
        If sqlD > 0 Then
            sql2 = "SELECT * FROM TABNumeroV"
            Dim command3 As OleDbCommand
            Dim reader3 As OleDbDataReader
            command3 = New OleDbCommand(sql2, objConnection)
            reader3 = command3.ExecuteReader
            reader3.Read()
            NumerazioneV = CInt(reader3(1))
            reader3.Close()

            If NumerazioneV > 1000191 Then
                'upgrade(Agg. precedenti a 17-10-13)
                AggiornaDB002()
            Else
                AggiornaDB001()
                'upgrade(Agg. precedenti a 17-10-13)
                AggiornaDB002()
            End If
        Else
            AggiornaDB001()
            'upgrade(Agg. precedenti a 17-10-13)
            AggiornaDB002()

        End If


    End Sub
    ''' <summary>
    ''' Runs each table step in this order on every call of AggiornaDB. Load can call AggiornaDB
    ''' twice, so the steps may run twice in one start.
    ''' </summary>
    Private Sub AggiornaDB002()
        'AGGIORNAMENTO N.002 PROGR. VERSIONE 0004-01-16-35

        TORVALIOOpzioni()
        TabLAC_BarCode()
        TabDDTnumerazione()
        TabDatiFattureREA()
        TabDatiFatturazioneProgressivo()
        TabDatiFattureREAIntestazione()
        TabVerificaInventario()
        TabFirmaFacile()
        TabCaricoPerRemoto()
        TabGiftCard()
        TabStatCliSconto()
        TabMerceLacLenti()
        TabTipologieMerce()
        TabDurataLAC()
        DBUpgrade01()
        TAB19DBOnLine()
        TabRinnovo()
        TabeFReedom()
        TabOculista()

    End Sub


    ''' <summary>
    ''' Uses FixListiniLong in the main database as a done-marker. If the probe query throws, for
    ''' whatever reason, the Modello and Linea columns of Listini are widened to 255 characters in
    ''' Upgrade.mdb, and the marker table is then created in the main database. Finally closes both
    ''' connections. An error inside Catch still goes up to the caller.
    ''' </summary>
    Private Sub TabListiniUpdate()

        Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";" & "Persist Security Info=False")
        Dim objConnection2 As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb" & ";" & "Persist Security Info=False")
        Dim Sql1 As String

        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Sql1 = "SELECT count(*) FROM FixListiniLong"
            Dim command As OleDbCommand = New OleDbCommand(Sql1, objConnection)
            Dim Reader As OleDbDataReader = command.ExecuteReader
            Reader.Read()
            Dim sqlH = Reader(0)
            Reader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Catch ex As Exception
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            Sql1 = "ALTER TABLE Listini ALTER COLUMN Modello text(255)"
            Dim Command1 As OleDbCommand = New OleDbCommand(Sql1, objConnection2)
            Dim Adattatore1 As OleDbDataAdapter = CType(Command1.ExecuteScalar, OleDbDataAdapter)

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Sql1 = "ALTER TABLE Listini ALTER COLUMN Linea text(255)"
            Dim Command2 As OleDbCommand = New OleDbCommand(Sql1, objConnection2)
            Dim Adattatore2 As OleDbDataAdapter = CType(Command2.ExecuteScalar, OleDbDataAdapter)

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Sql1 = "create table FixListiniLong (ID Counter primary key,AAA text)"
            Dim Command3 As OleDbCommand = New OleDbCommand(Sql1, objConnection)
            Dim Adattatore3 As OleDbDataAdapter = CType(Command3.ExecuteScalar, OleDbDataAdapter)
        Finally
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Same probe-and-create pattern with a local connection on TextBox5's path. When the count
    ''' query on TORVALIONews throws, the table is created with a counter key, text and memo fields
    ''' and an integer VisualizzatoN.
    ''' </summary>
    Private Sub TABNews()
        Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";" & "Persist Security Info=False")
        Dim Sql1 As String

        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Sql1 = "SELECT count(*) FROM TORVALIONews"
            Dim command As OleDbCommand = New OleDbCommand(Sql1, objConnection)
            Dim Reader As OleDbDataReader = command.ExecuteReader
            Reader.Read()
            Dim sqlH = Reader(0)
            Reader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Catch ex As Exception
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Sql1 = "create table TORVALIONews (ID Counter primary key, CodiceN text, DescrizioneN Text, LinkN Memo, ImgN Memo, TestoN Memo, VisualizzatoN int)"
            Dim Command3 As OleDbCommand = New OleDbCommand(Sql1, objConnection)
            Dim Adattatore3 As OleDbDataAdapter = CType(Command3.ExecuteScalar, OleDbDataAdapter)
        Finally
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

End Class
