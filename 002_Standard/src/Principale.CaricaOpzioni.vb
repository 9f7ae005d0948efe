' Loads program settings from local Access databases and from a remote MySQL database into form
' controls and fields, and records this machine's licence state on a remote server. SystemINTERNET
' must run before iCaricaOpzioni, because iCaricaOpzioni builds its MySQL connection string from
' the TextBoxi* controls that SystemINTERNET fills. ConnessioneInternet refreshes the shared
' Connessione and StatoInternet values, which Controllomysqldump and ControlloOnLine test before
' any network work. Most routines open a connection, read one row per query and close it again.
' Many errors are swallowed, so a missing row or a failed query usually leaves the earlier control
' or field value in place.
Imports System.Runtime.InteropServices
Imports System.Media
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient


Partial Public Class Principale

    Inherits System.Windows.Forms.Form

    'Definizione della Connessione al Database

    'INTERNET


#Region "Routine SUB - FUNCTION del software"
    ''' <summary>
    ''' Reads the Stato1 value of the 'Audio' option into AudioCH from Database.mdb in the startup
    ''' folder. It uses its own local connection rather than the shared objConnection.
    ''' </summary>
    Private Sub CaricaOpzioniAudio()
        Dim objConnection2 As OleDbConnection

        objConnection2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.Windows.Forms.Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")
        Try
            'DICHIARARAZIONE DELLE VARIABILI E CONNESSIONE AL DATABASE

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            'DICHIARAZIONE DELLE VARIABILI

            Dim TestoSql As String
            Dim objCommand As OleDbCommand
            Dim objdata As OleDbDataReader

            TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='Audio'"
            objCommand = New OleDbCommand(TestoSql, objConnection2)
            objdata = objCommand.ExecuteReader
            ' The result of Read is not checked: with no matching row, objdata(0) throws, and the
            ' empty Catch leaves AudioCH with its previous value.
            objdata.Read()


            AudioCH = objdata(0)

            objdata.Close()

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
        Catch ex As Exception

        Finally
            ' The Finally closes the connection when an exception skipped the close inside the
            ' Try; the state check makes it do nothing after a normal run.
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when mysqldump.exe is already in the startup folder. Otherwise, when online, it
    ''' starts BackgroundWorker7; when offline, it warns the user once.
    ''' </summary>
    Private Sub Controllomysqldump()
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\mysqldump.exe") Then
        Else
            ConnessioneInternet()

            ' Only the three lowest bits of the connection flags are tested: for example,
            ' StatoInternet = 2 gives 2 And 7 = 2, which counts as online, while 16 gives 0 and
            ' follows the offline branch even if Connessione is True.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                If BackgroundWorker7.IsBusy <> True Then
                    ' Start the asynchronous operation.
                    BackgroundWorker7.RunWorkerAsync()
                End If
            Else
                ' controlloMySqlN works as a once-only latch: after the first warning it is 1, so
                ' later calls neither show the message again nor re-disable the menu item.
                If controlloMySqlN = 0 Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file mysqldump.exe" & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical)
                    MerceToolStripMenuItem.Enabled = False
                    controlloMySqlN = 1
                End If
            End If
        End If
    End Sub

    'SYSTEM INTERNET
    Public Function SystemINTERNET() As Boolean
        'DICHIARARAZIONE DELLE VARIABILI E CONNESSIONE AL DATABASE

        If objConnection.State = ConnectionState.Closed Then
            ' There is no Try in this function, so a failure to open objConnection or to run
            ' either query propagates to the caller.
            objConnection.Open()
        End If

        'DICHIARARAZIONE DELLE VARIABILI
        Dim RS0 As Integer
        Dim TestoSql As String
        Dim objCommand As OleDbCommand
        Dim objdata As OleDbDataReader

        ' The count decides between two paths: load the single enabled 'iNET' row, or reset every
        ' flag to "0".
        TestoSql = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
        objCommand = New OleDbCommand(TestoSql, objConnection)
        objdata = objCommand.ExecuteReader
        objdata.Read()
        RS0 = objdata(0)
        objdata.Close()

        If RS0 > 0 Then
            ' Reader positions follow this column list: 0 to 3 are address, database, user and
            ' password, and 4 to 9 are feature flags. A flag becomes "1" only for the exact text
            ' "SI"; anything else, including an empty or NULL value, gives "0".
            TestoSql = "SELECT CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(TestoSql, objConnection)
            Dim objdata2 As OleDbDataReader = objCommand2.ExecuteReader
            ' When several rows match, only the first row read is used.
            objdata2.Read()

            TextBoxiIndirizzo.Text = objdata2(0).ToString
            TextBoxiDatabase.Text = objdata2(1).ToString
            TextBoxiUser.Text = objdata2(2).ToString
            TextBoxiPassword.Text = objdata2(3).ToString
            ' TextBoxiSystem is set to "1" only on this path, so other code can tell that the
            ' remote settings in these text boxes are valid.
            TextBoxiSystem.Text = "1"
            If objdata2(4).ToString = "SI" Then
                TextBoxiAnagrafica.Text = "1"
            Else
                TextBoxiAnagrafica.Text = "0"
            End If
            If objdata2(5).ToString = "SI" Then
                TextBoxiMerce.Text = "1"
            Else
                TextBoxiMerce.Text = "0"
            End If
            If objdata2(6).ToString = "SI" Then
                TextBoxiPreventivi.Text = "1"
            Else
                TextBoxiPreventivi.Text = "0"
            End If
            If objdata2(7).ToString = "SI" Then
                TextBoxiContabilità.Text = "1"
            Else
                TextBoxiContabilità.Text = "0"
            End If
            If objdata2(8).ToString = "SI" Then
                TextBoxiScadenzario.Text = "1"
            Else
                TextBoxiScadenzario.Text = "0"
            End If
            If objdata2(9).ToString = "SI" Then
                TextBoxiAccount.Text = "1"
            Else
                TextBoxiAccount.Text = "0"
            End If
            objdata2.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Return True
        Else
            ' With no enabled row, all flags become "0", but the address, database, user and
            ' password boxes keep whatever they held before.
            TextBoxiSystem.Text = "0"
            TextBoxiAnagrafica.Text = "0"
            TextBoxiMerce.Text = "0"
            TextBoxiContabilità.Text = "0"
            TextBoxiPreventivi.Text = "0"
            TextBoxiScadenzario.Text = "0"
            TextBoxiAccount.Text = "0"
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Return False
        End If


    End Function

    'LEGGO VERS DATABASE
    Public Function VaggDB() As Integer
        ' RisultatoOK holds the value as text, and the implicit conversion to Integer happens at
        ' the Return inside the Try. A non-numeric value, a missing row or a connection error
        ' therefore all return 0, so a caller cannot tell 0 from a failure.
        Dim RisultatoOK As String

        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'DICHIARARAZIONE DELLE VARIABILI
            Dim objCommand As OleDbCommand
            Dim objdata As OleDbDataReader
            Dim TestoSql As String

            'COMANDO
            TestoSql = "SELECT Numero FROM AggiornamentiV WHERE ID=1"

            objCommand = New OleDbCommand(TestoSql, objConnection)
            objdata = objCommand.ExecuteReader
            objdata.Read()
            RisultatoOK = objdata(0)
            objdata.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Return RisultatoOK
        Catch ex As Exception
            Return 0
        Finally
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Function

    'LEGGO NUMERO DI ASSISTENZA NEL DATABASE
    Public Function VaggAssist() As Integer
        ' Same pattern as VaggDB, but it reads the row with ID=0 of TABNumeroAssistenza. It also
        ' returns 0 on any failure, including text that does not convert to Integer.
        Dim RisultatoOK As String

        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'DICHIARARAZIONE DELLE VARIABILI
            Dim objCommand As OleDbCommand
            Dim objdata As OleDbDataReader
            Dim TestoSql As String

            'COMANDO
            TestoSql = "SELECT NumeroAssistenza FROM TABNumeroAssistenza WHERE ID=0"

            objCommand = New OleDbCommand(TestoSql, objConnection)
            objdata = objCommand.ExecuteReader
            objdata.Read()
            RisultatoOK = objdata(0)
            objdata.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Return RisultatoOK
        Catch ex As Exception
            Return 0
        Finally
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Function

    'MODIFICO VERS DATABASE
    Private Sub MODVaggDB(ByVal NewNumV As Integer)

        ' NewNumV is written into the SQL as its decimal text, for example 42 gives "UPDATE
        ' AggiornamentiV SET Numero=42 WHERE ID=1". All errors are swallowed, so the caller cannot
        ' tell whether the row changed.
        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'DICHIARARAZIONE DELLE VARIABILI
            Dim objCommand As OleDbCommand
            Dim objadapter As OleDbDataAdapter
            Dim TestoSql As String

            'COMANDO
            TestoSql = "UPDATE AggiornamentiV SET Numero=" & NewNumV & " WHERE ID=1"

            'ESEGUO COMANDO
            objCommand = New OleDbCommand(TestoSql, objConnection)
            ' ExecuteScalar here only runs the UPDATE statement.
            objadapter = objCommand.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Catch ex As Exception

        Finally
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub

    Private Sub ControllaPermessi()

    End Sub

    'CARICO LE OPZIONI Access
    Private Sub CaricaOpzioni()
        ' The database path comes from TextBox5.Text, so that box must hold a valid .mdb path
        ' before this runs; otherwise Open fails, the outer Catch runs and no control changes.
        Dim objConnection2 As OleDbConnection

        objConnection2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            'DICHIARARAZIONE DELLE VARIABILI E CONNESSIONE AL DATABASE

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            'DICHIARARAZIONE DELLE VARIABILI
            Dim objCommand As OleDbCommand
            Dim objdata As OleDbDataReader
            Dim TestoSql As String

            Try
                ' Each option below is read in its own Try, so a missing row or a bad value only
                ' skips that one control and the rest still load.
                TestoSql = "SELECT * FROM OpzioniIva WHERE ID=0"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()


                ' Columns are taken by position from SELECT *: positions 1 to 4 go to IVA1 to IVA4
                ' and position 0 is skipped. This relies on the table's column order.
                IVA1.Text = objdata(1)
                IVA2.Text = objdata(2)
                IVA3.Text = objdata(3)
                IVA4.Text = objdata(4)

                objdata.Close()
            Catch ex As Exception
            End Try

            Try
                ' Each Stato1 value is copied as text into a form control. Other code then reads
                ' the setting from that control rather than from the database.
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AutoCodIntEst'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim AutoCodIntEst As String = objdata(0)
                objdata.Close()

                TextBoxAutoCodEstInt.Text = AutoCodIntEst
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AvvisoCompleanni'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim AvvisoCompleanni As String = objdata(0)
                objdata.Close()

                TextOpzioneCompleanni.Text = AvvisoCompleanni
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AutoSaveDB'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim AutoSaveDB As String = objdata(0)
                objdata.Close()

                TextAutoSaveDB.Text = AutoSaveDB
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='PrecedenzaListini'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim Precedenza As String = objdata(0)
                objdata.Close()

                TextBoxPListini.Text = Precedenza
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='MarchioCE'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim Marchio As String = objdata(0)
                objdata.Close()

                TextBoxMarchioCE.Text = Marchio
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='Audio'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim SuoniAttivi As String = objdata(0)
                objdata.Close()

                TextBoxAudio.Text = SuoniAttivi
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AggiornamentoAutomatico'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim AggAuto As String = objdata(0)
                objdata.Close()

                TextBoxAggAuto.Text = AggAuto
            Catch ex As Exception
            End Try

            Try
                TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='MenuOculista'"
                objCommand = New OleDbCommand(TestoSql, objConnection2)
                objdata = objCommand.ExecuteReader
                objdata.Read()
                Dim MenuOculista As String = objdata(0)
                objdata.Close()

                TextBoxMenuOculista.Text = MenuOculista
            Catch ex As Exception
            End Try

            ' Normal close after every option has been attempted.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
        Catch ex As Exception
            ' Reached only when opening the connection fails, because every query after the open
            ' has its own Catch.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
        End Try

    End Sub

    Private Sub iCaricaOpzioni()

        ' Address, database, user and password come from the TextBoxi* boxes filled by
        ' SystemINTERNET. Connect Timeout=30 caps the wait for the server at 30 seconds.
        Dim objConnection0 As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")

        ' A single Try covers every query, so the first failure skips all later reads, and the
        ' remaining controls keep their previous values.
        Try

            'DICHIARARAZIONE DELLE VARIABILI E CONNESSIONE AL DATABASE

            If objConnection0.State = ConnectionState.Closed Then
                objConnection0.Open()
            End If
            'DICHIARARAZIONE DELLE VARIABILI
            Dim AvvisoCompleanni As String
            Dim AutoSaveDB As String
            Dim ModAggMerceOrdinata As String
            'COMANDO

            Dim TestoSql As String
            Dim objCommand As MySqlCommand
            Dim objdata As MySqlDataReader

            Dim TestoSql0 As String
            Dim objCommand0 As MySqlCommand
            Dim objdata0 As MySqlDataReader

            Dim TestoSql2 As String
            Dim objCommand02 As MySqlCommand
            Dim objdata02 As MySqlDataReader

            Dim TestoSql10 As String
            Dim objCommand010 As MySqlCommand
            Dim objdata010 As MySqlDataReader


            TestoSql = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AvvisoCompleanni'"
            objCommand = New MySqlCommand(TestoSql, objConnection0)
            objdata = objCommand.ExecuteReader
            objdata.Read()
            ModAggMerceOrdinata = objdata(0)
            objdata.Close()

            TextBoxModAggMerceOrdinata.Text = ModAggMerceOrdinata

            TestoSql0 = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AvvisoCompleanni'"
            objCommand0 = New MySqlCommand(TestoSql0, objConnection0)
            objdata0 = objCommand0.ExecuteReader
            objdata0.Read()
            AvvisoCompleanni = objdata0(0)
            objdata0.Close()

            TextOpzioneCompleanni.Text = AvvisoCompleanni


            TestoSql2 = "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='AutoSaveDB'"
            objCommand02 = New MySqlCommand(TestoSql2, objConnection0)
            objdata02 = objCommand02.ExecuteReader
            objdata02.Read()
            AutoSaveDB = objdata02(0)
            objdata02.Close()
            TextAutoSaveDB.Text = AutoSaveDB

            ' Same positional mapping of OpzioniIva as in the Access version: positions 1 to 4 go
            ' to IVA1 to IVA4.
            TestoSql10 = "SELECT * FROM OpzioniIva WHERE ID=0"
            objCommand010 = New MySqlCommand(TestoSql10, objConnection0)
            objdata010 = objCommand010.ExecuteReader
            objdata010.Read()

            IVA1.Text = objdata010(1)
            IVA2.Text = objdata010(2)
            IVA3.Text = objdata010(3)
            IVA4.Text = objdata010(4)

            objdata010.Close()

            ' Normal close. The Catch below closes the connection when a query fails while it is
            ' open.
            If objConnection0.State = ConnectionState.Open Then
                objConnection0.Close()
            End If

        Catch ex As Exception
            If objConnection0.State = ConnectionState.Open Then
                objConnection0.Close()
            End If
        End Try

    End Sub

    Private Sub ControlloOnLine()

        'CONTROLLO ONLINE
        Dim VolumeSerialNumber As Integer
        Dim objConnection0 As MySqlConnection
        Dim objConnection1 As OleDbConnection
        ' The remote server has a 15-second connect timeout. No connection is opened unless the
        ' online check below passes.
        objConnection0 = New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=YOUR_DATABASE;User=YOUR_USER;Password=YOUR_PASSWORD;Connect Timeout=15;")


        objConnection1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.Windows.Forms.Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")

        Dim nVol As Integer
        Dim nmCmal As Integer
        Dim NomeUnita As String
        ' The buffers are pre-filled with 255 spaces because GetVolumeInformation writes into them
        ' and the sizes passed to it are 255.
        Dim lpVolumeNameBuffer As String = Space(255)
        NomeUnita = Space(255)
        Dim nVolumeNameSize As Integer
        Dim lpRootPathName As String
        Dim nSFileSystemFlags As Integer
        'SERIAL HD
        nVolumeNameSize = 255
        lpRootPathName = "C:\"
        ' Passa in rassegna le unità specificate
        nVol = GetVolumeInformation(lpRootPathName, lpVolumeNameBuffer, nVolumeNameSize, VolumeSerialNumber, nmCmal, nSFileSystemFlags, NomeUnita, 255)

        '********** SE SONO AUTORIZZATO *********'

        Dim LicenzaDemo As String
        LicenzaDemo = ""
        ' NDEMO "-1" marks a demo installation; any other value is reported as a full licence.
        If NDEMO = "-1" Then
            LicenzaDemo = "DEMO"
        Else
            LicenzaDemo = "LICENZA"
        End If

        Dim NumeroVEffettivo As String

        ' The displayed version is built from characters of NumeroV's text: for example, "0001203"
        ' gives 6+1 = 7, then "2", then "03", so "7.2.03". NumeroV's text needs at least seven
        ' characters, or Substring throws before the Try.
        NumeroVEffettivo = "" & 6 + CDbl(NumeroV.ToString.Substring(3, 1)) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & ""

        Try

            ConnessioneInternet()

            ' Remote registration and permission checks happen only when online. When offline, the
            ' routine ends without changing TextBoxPermesso or SbloccoPermessi.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                If objConnection0.State = ConnectionState.Closed Then
                    objConnection0.Open()
                End If

                Dim DataOdierna As String
                ' Month and day are not zero-padded, so single-digit months and days appear as one
                ' digit in the stored text.
                DataOdierna = Date.Today.Year & "-" & Date.Today.Month & "-" & Date.Today.Day

                Dim TestoSql As String

                TestoSql = "SELECT count(*) FROM `Utenze` WHERE `Numero`=@Numero AND `Prodotto`=@Prodotto"
                Dim objCommand0 As MySqlCommand = New MySqlCommand(TestoSql, objConnection0)
                objCommand0.Parameters.AddWithValue("@Numero", CStr(VolumeSerialNumber))
                objCommand0.Parameters.AddWithValue("@Prodotto", If(NomeProdotto, ""))
                Dim objdata0 As MySqlDataReader = objCommand0.ExecuteReader
                objdata0.Read()
                Dim NumeroUtenza As Integer = objdata0(0)
                objdata0.Close()


                ' Acts as an upsert keyed by serial number and product. An existing row only gets
                ' Data, DEMO and Vers refreshed, while a new row also stores PrimaData, so the
                ' first-seen date is written once.
                If NumeroUtenza > 0 Then

                    TestoSql = "UPDATE `Utenze` SET `Data`=@Data,`DEMO`=@Demo,`Vers`=@Vers WHERE `Numero`=@Numero AND `Prodotto`=@Prodotto"
                    Dim objCommand5 As MySqlCommand = New MySqlCommand(TestoSql, objConnection0)
                    objCommand5.Parameters.AddWithValue("@Data", DataOdierna)
                    objCommand5.Parameters.AddWithValue("@Demo", LicenzaDemo)
                    objCommand5.Parameters.AddWithValue("@Vers", NumeroVEffettivo)
                    objCommand5.Parameters.AddWithValue("@Numero", CStr(VolumeSerialNumber))
                    objCommand5.Parameters.AddWithValue("@Prodotto", If(NomeProdotto, ""))
                    Dim objadapter4 As MySqlDataAdapter = CType(objCommand5.ExecuteScalar, MySqlDataAdapter)

                Else

                    TestoSql = "INSERT INTO `Utenze` (ID,Numero,Prodotto,Data,DEMO,Vers,PrimaData) VALUES (NULL,@Numero,@Prodotto,@Data,@Demo,@Vers,@Data)"
                    Dim objCommand3 As MySqlCommand = New MySqlCommand(TestoSql, objConnection0)
                    objCommand3.Parameters.AddWithValue("@Numero", CStr(VolumeSerialNumber))
                    objCommand3.Parameters.AddWithValue("@Prodotto", If(NomeProdotto, ""))
                    objCommand3.Parameters.AddWithValue("@Data", DataOdierna)
                    objCommand3.Parameters.AddWithValue("@Demo", LicenzaDemo)
                    objCommand3.Parameters.AddWithValue("@Vers", NumeroVEffettivo)
                    Dim objadapter2 As MySqlDataAdapter = CType(objCommand3.ExecuteScalar, MySqlDataAdapter)

                End If

                ' Only rows whose Sbloccato is 'NO' or 'SOLODEMO' limit permissions; other values
                ' for this machine are not counted.
                TestoSql = "SELECT count(*) FROM `Permessi` WHERE `Identificativo`=@Numero AND (`Sbloccato`='NO' OR `Sbloccato`='SOLODEMO')"
                Dim objCommand2 As MySqlCommand = New MySqlCommand(TestoSql, objConnection0)
                objCommand2.Parameters.AddWithValue("@Numero", CStr(VolumeSerialNumber))
                Dim objdata2 As MySqlDataReader = objCommand2.ExecuteReader
                objdata2.Read()
                Dim NumeroUtenza2 As Integer = objdata2(0)
                objdata2.Close()

                If NumeroUtenza2 > 0 Then

                    TestoSql = "SELECT Data,Sbloccato FROM `Permessi` WHERE `Identificativo`=@Numero AND (`Sbloccato`='NO' OR `Sbloccato`='SOLODEMO')"
                    Dim objCommand4 As MySqlCommand = New MySqlCommand(TestoSql, objConnection0)
                    objCommand4.Parameters.AddWithValue("@Numero", CStr(VolumeSerialNumber))
                    Dim objdata4 As MySqlDataReader = objCommand4.ExecuteReader
                    ' When several restricting rows exist, only the first one the reader returns
                    ' is used.
                    objdata4.Read()
                    SbloccoPermessi = objdata4(1).ToString
                    Dim DataBloccoPermessi As Date = objdata4(0)

                    ' A limit date later than today gives "1"; a limit date of today or earlier
                    ' gives "0". SbloccoPermessi keeps that row's Sbloccato text for other code to
                    ' use.
                    If DataBloccoPermessi > Date.Today.Date Then
                        TextBoxPermesso.Text = "1"
                    Else
                        TextBoxPermesso.Text = "0"
                    End If
                    objdata4.Close()

                Else
                    ' With no restricting row, the permission is granted.
                    TextBoxPermesso.Text = "1"

                End If

                If objConnection0.State = ConnectionState.Open Then
                    objConnection0.Close()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ConnessioneInternet()
        Dim Descrizione As Integer
        ' Descrizione receives the connection flags from the call. Connessione holds its Boolean
        ' result, and StatoInternet keeps the flags for the bit test used by callers.
        Connessione = InternetGetConnectedState(Descrizione, 0)

        StatoInternet = Descrizione
    End Sub




#End Region

End Class
