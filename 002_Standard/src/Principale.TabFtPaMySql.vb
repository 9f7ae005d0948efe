' Tries to make sure the MySQL database named in the form's text boxes has every table this code
' stores invoice data in. It creates each missing table and adds four columns to
' FattureElettroniche when they are absent. The single method iTabFtPa works through a fixed list
' of tables in order. For each one it opens the shared connection, runs a SELECT count probe and
' closes again; only when the probe throws does the matching Catch reopen the connection and run
' CREATE TABLE or ALTER TABLE. Apart from that column check, existing tables and their rows are
' never changed, and the outer Finally closes the one connection object on every path.
Partial Public Class Principale
    Inherits Form

    ''' <summary>
    ''' Repeated calls leave a database that already has every table unchanged, because each probe
    ''' succeeds and no Catch runs. Against an empty database the method creates twenty-seven tables
    ''' and then extends FattureElettroniche. Each block decides only from its own probe, so tables
    ''' can be missing in any combination and each missing one is created on its own.
    ''' </summary>
    Private Sub iTabFtPa()

        ' The connection string is rebuilt from the four text boxes each time the method runs, so
        ' their contents at that moment pick the server, database and login. Constructing the
        ' object does not connect; the first Open does. Connect Timeout=30 lets each Open wait up
        ' to 30 seconds before it fails.
        Dim mconn As MySql.Data.MySqlClient.MySqlConnection
        mconn = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim mySQLStr As String
        ' my_Command, my_Reader and dataA_Command are shared by every block below. Each block
        ' assigns a fresh command before using one, so nothing carries over from one table to the
        ' next except whether mconn is open or closed.
        Dim my_Command As MySql.Data.MySqlClient.MySqlCommand

        Dim my_Reader As MySql.Data.MySqlClient.MySqlDataReader

        Dim dataA_Command As MySql.Data.MySqlClient.MySqlDataAdapter

        ' This outer Try has no Catch, only Finally. If anything inside an inner Catch fails, such
        ' as a CREATE or ALTER the server rejects or an Open that cannot connect, the whole method
        ' stops at that point and skips every later table. The exception then reaches the caller
        ' after the connection has been closed.
        Try
        ' Every block from here on follows the same probe-then-create pattern. SELECT count(*)
        ' throws when the table does not exist, and that exception is the only signal used. The
        ' Catch does not look at the exception, so any probe failure, a lost connection included,
        ' also leads to the CREATE attempt.
        Try
            ' Every block that succeeds leaves mconn closed, so this test normally finds it
            ' Closed. The check keeps Open from being called on a connection that is already open,
            ' which MySqlConnection rejects with an error.
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            mySQLStr = "SELECT count(*) FROM FtPAIntestazioneCP"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            ' A missing table shows up here: the server answers with an error, the driver throws,
            ' and control jumps to the Catch with the connection still open.
            my_Reader = my_Command.ExecuteReader
            ' count(*) always returns exactly one row, even for an empty table, so this Read
            ' positions the reader on that row.
            my_Reader.Read()

            ' Only whether the query succeeds decides what happens next. The count read here does
            ' not steer the flow, so a table with zero rows counts as present.
            Dim conta = my_Reader.Item(0)

            ' The reader is closed before the connection, so the connection holds no open reader
            ' when it is next used. MySqlConnection allows only one open reader at a time.
            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            ' This block is normally reached with the connection still open from the failed probe,
            ' so this Open is usually skipped. If the probe failed inside Open itself, Open is
            ' tried once more here, and a second failure leaves the method through the outer
            ' Finally.
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' ID is a plain int primary key with no auto_increment, so every insert into this
            ' table must supply ID itself, and the server rejects a repeated ID. The statement is
            ' joined from seven pieces, each ending in a comma or comma-space; keep those endings
            ' when editing a piece so the joined text stays valid SQL.
            mySQLStr = "create table FtPAIntestazioneCP (ID int primary key, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),"
            mySQLStr += "DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            mySQLStr += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            mySQLStr += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            mySQLStr += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            mySQLStr += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            mySQLStr += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            ' CREATE TABLE returns no result set, so ExecuteScalar here only runs the statement;
            ' what matters is its effect on the database.
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        ' DocFtPA is probed whether or not the block above had to create anything. The two blocks
        ' share only the connection object.
        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            mySQLStr = "SELECT count(*) FROM DocFtPA"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            ' conta is declared inside each Try, so every block has its own variable and the
            ' repeated name does not clash.
            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' DocFtPA holds a number and a year per row. Its ID is auto-numbered, unlike the
            ' plain int ID of FtPAIntestazioneCP.
            mySQLStr = "create table DocFtPA (ID int auto_increment primary key, Numero int,Anno int)"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' If FattureElettroniche already exists this probe passes, but the column check in the
            ' next block still runs. A table created without ModChiaro is therefore extended
            ' there.
            mySQLStr = "SELECT count(*) FROM FattureElettroniche"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' The table is created with twelve columns: Numero, Anno, Mese, Giorno, FattID and DOC
            ' are int, and the rest apart from ID are text(255). ModChiaro, ModXML, NomeFile and
            ' FileFirmato are not in this statement. On a fresh database the next block's probe
            ' then fails and adds them, giving sixteen columns in all.
            mySQLStr = "create table FattureElettroniche (ID int auto_increment primary key, FattID int, Numero int,Anno int,Mese int,Giorno int,Numerazione text(255),Generata text(255),Firmata text(255),Spedita text(255),Archiviata text(255),DOC int)"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        ' This block checks for a column, not a table: count(ModChiaro) fails when
        ' FattureElettroniche has no ModChiaro column. Only ModChiaro is tested, so a table that
        ' has ModChiaro but lacks any of the other three columns is left as it is.
        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' count(ModChiaro) counts only rows whose ModChiaro is not NULL. As with count(*), the
            ' value does not matter here; only whether the column exists does.
            mySQLStr = "SELECT count(ModChiaro) FROM FattureElettroniche"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' The four ALTER statements run one after another on the open connection with no check
            ' between them. If, say, the second fails because ModXML already exists, ModChiaro has
            ' been added and the last two have not. That error also ends the whole method through
            ' the outer Finally.
            mySQLStr = "Alter table FattureElettroniche add column ModChiaro longtext"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            mySQLStr = "Alter table FattureElettroniche add column ModXML longtext"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            ' NomeFile is text(255), while the other three added columns are longtext, which in
            ' MySQL holds values up to 4 GB.
            mySQLStr = "Alter table FattureElettroniche add column NomeFile text(255)"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            mySQLStr = "Alter table FattureElettroniche add column FileFirmato longtext"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        ' From here on each table has an IDFattura int column. This method declares no foreign
        ' keys, so any link between IDFattura and rows of other tables is kept only by the code
        ' that writes those rows.
        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' Like every table after it, this one has an auto-numbered ID. An insert that omits ID
            ' gets the next number: 1 for the first row, then 2, and so on.
            mySQLStr = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaDT"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' ProgressivoInvio, CodiceDestinatario and every other column except ID and IDFattura
            ' are text(255). Values are kept exactly as written, leading zeros included, and are
            ' compared as strings.
            mySQLStr = "create table FattureElettronicheIntestazioneSalvaDT (ID int auto_increment primary key, IDFattura int,IDPaese text(255),IDCodice text(255),ProgressivoInvio text(255),FormatoTrasmissione text(255),CodiceDestinatario text(255),Telefono text(255),Mail text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            mySQLStr = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCP"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' The column list matches FtPAIntestazioneCP from IDPaeseCP to RifAmCP, with IDFattura
            ' added, and ID is auto-numbered here instead of a plain int. A column added to one of the
            ' two tables is not added to the other by this method.
            mySQLStr = "create table FattureElettronicheIntestazioneSalvaCP (ID int auto_increment primary key, IDFattura int, IDPaeseCP text(255),IDCodiceCP text(255),CodiceFiscaleCP text(255),PGCP text(255),DenominazioneCP text(255),NomeCP text(255),CognomeCP text(255),TitoloCP text(255), EoriCP text(255), "
            mySQLStr += "AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255),"
            mySQLStr += "IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255),NazioneCP text(255),"
            mySQLStr += "SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), "
            mySQLStr += "ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), "
            mySQLStr += "SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))"

            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            ' The CREATE text above is joined from six pieces. When a column is added in the
            ' middle, the trailing commas must be kept as they are.
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' RF, CC and TI below are separate tables with their own column suffixes. Finding one
            ' of them present says nothing about the others.
            mySQLStr = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaRF"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' The RF columns repeat the identity part of the CP list, IDPaese through Eori, with
            ' an RF suffix, plus a leading RF column. There are no address columns here.
            mySQLStr = "create table FattureElettronicheIntestazioneSalvaRF (ID int auto_increment primary key, IDFattura int,RF text(255), IDPaeseRF text(255),IDCodiceRF text(255), CodiceFiscaleRF text(255),PGRF text(255),DenominazioneRF text(255),NomeRF text(255),CognomeRF text(255),TitoloRF text(255), EoriRF text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaCC"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)

            my_Reader.Close()


            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Same identity columns with a CC suffix, plus an address group from IndirizzoCC to
            ' NazioneCC. The province column here is ProvCC, whereas the CP tables use
            ' ProvinciaCP, so queries must use each name as written.
            mySQLStr = "create table FattureElettronicheIntestazioneSalvaCC (ID int auto_increment primary key, IDFattura int, IDPaeseCC text(255),IDCodiceCC text(255),"
            mySQLStr += "CodiceFiscaleCC text(255),PGCC text(255),DenominazioneCC text(255),NomeCC text(255),CognomeCC text(255),TitoloCC text(255), EoriCC text(255), "
            mySQLStr += "IndirizzoCC text(255), CivicoCC text(255), CAPCC text(255), "
            mySQLStr += "ComuneCC text(255), ProvCC text(255), NazioneCC text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheIntestazioneSalvaTI"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Identity columns with a TI suffix, plus a leading TI column and SoggettoEmittente,
            ' which has no suffix.
            mySQLStr = "create table FattureElettronicheIntestazioneSalvaTI (ID int auto_increment primary key, IDFattura int, TI text(255), IDPaeseTI text(255),IDCodiceTI text(255), CodiceFiscaleTI text(255),PGTI text(255),DenominazioneTI text(255),NomeTI text(255),CognomeTI text(255),TitoloTI text(255), EoriTI text(255), SoggettoEmittente text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        ' The tables from here on carry both IDFattura and IDFatt as int columns. This method
        ' gives neither of them an index or key.
        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliDG"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Data, ImportoTotDocumento, AliquotaRitenuta and the other amounts are text(255).
            ' Sorting or comparing them in SQL works on strings, so '10.00' sorts before '9.00'
            ' unless the query converts them.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiGeneraliDG (ID int auto_increment primary key, IDFattura int, IDFatt int, TipoDocumento text(255), Divisa text(255),Data text(255), Numero text(255),Numerazione text(255),Ritenuta text(255),ImportoRitenuta text(255),AliquotaRitenuta text(255),CausaleRitenuta text(255), Bollo text(255), ImportoTotDocumento text(255),Arrotondamento text(255), Causale text(255), Art73 text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliSM"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Besides the two id columns, the table holds only Tipo, Percentuale and Importo, all
            ' stored as text.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiGeneraliSM (ID int auto_increment primary key, IDFattura int, IDFatt int, Tipo text(255), Percentuale text(255),Importo text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiGeneraliCP"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' This CP table holds amount and rate columns only; its layout has nothing in common
            ' with FattureElettronicheIntestazioneSalvaCP despite the shared suffix.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiGeneraliCP (ID int auto_increment primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDL"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' DL has both AliqIva and AliquotaIVA, and both Natura and Natura2, as separate
            ' columns. Code writing a line must choose the column it means, because nothing here
            ' ties the pairs together. LineaID and NumLinea are text(255), not int.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDL (ID int auto_increment primary key, IDFattura int, IDFatt int, LineaID text(255), NumLinea text(255), Tipo text(255), Descrizione text(255), Qta text(255), UnMisura text(255), DataInizioPeriodo text(255), DataFinePeriodo text(255), PrezzoUnitario text(255), PrezzoTotale text(255), AliqIva text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255), AliquotaIVA text(255), Natura2 text(255), SpeseAccessorie text(255), Arrotondamento text(255), ImponibileImporto text(255), Imposta text(255), EsigibilitaIVA text(255), RifNormativo text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziCA"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' CA, SM and DG below identify their line through IDLinea text(255). Any join with the
            ' DL table's LineaID or NumLinea, also text, compares strings, so '01' and '1' do not
            ' match.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiBeniServiziCA (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Valore text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziSM"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Same layout as the DatiGeneraliSM table plus IDLinea. The two are separate tables
            ' and are created independently.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiBeniServiziSM (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Percentuale text(255), Importo text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiBeniServiziDG"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' RifTesto, RifNumero and RifData are all text(255), like every non-id column in this
            ' table.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiBeniServiziDG (ID int auto_increment primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), RifTesto text(255), RifNumero text(255), RifData text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' OA, DCO, DCE, DR and DFC are probed and created one after another. Each is checked
            ' on its own, so one existing does not stop another from being created.
            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoOA"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' OA, DCO, DCE, DR and DFC are created with exactly the same column list, but each has
            ' its own CREATE string. A column change must be made in all five statements to keep
            ' them alike. NumLinea is int here, unlike the text NumLinea of the DL table.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoOA (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCO"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Identical to the OA statement apart from the table name.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCO (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDCE"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Identical to the OA statement apart from the table name.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDCE (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDR"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Identical to the OA statement apart from the table name.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDR (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDFC"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Identical to the OA statement apart from the table name, and the last of the five
            ' tables that share this layout.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDFC (ID int auto_increment primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDSAL"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' DSAL has a different layout from the five tables above: its only data column besides
            ' the two ids is RiferimentoFase.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDSAL (ID int auto_increment primary key, IDFattura int, IDFatt int, RiferimentoFase text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiRiferimentoDV"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' DV holds a Data column and TotPercorso, both text(255).
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiRiferimentoDV (ID int auto_increment primary key, IDFattura int, IDFatt int, Data text(255), TotPercorso text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDDT"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' The int column naming the transport document is DDTID here but IDDDT in the DDTDT
            ' table below. Queries joining the two must use each name as written.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiDDTDDT (ID int auto_increment primary key, IDFattura int, IDFatt int, DDTID int, NumDDT text(255), Data text(255), RifNumLinea text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTDT"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' This statement is joined with & and line continuations rather than +=. Each piece
            ' ends with a comma-space so the joined text stays valid SQL when pieces are added or
            ' removed. PesoLordo, PesoNetto and the date-time columns are text(255), so they are
            ' stored exactly as written.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiDDTDT (ID int auto_increment primary key, IDFattura int, IDFatt int, IDDDT int, " &
                "IDPaese text(255), IDCodice text(255), CodiceFiscale text(255), " &
                "Denominazione text(255), Nome text(255), Cognome text(255), " &
                "Titolo text(255), CodEORI text(255), NumLicenzaGuida text(255), " &
                "MezzoTrasporto text(255), CausaleTrasporto text(255), " &
                "Numcolli text(255), Descriz text(255), " &
                "PesoUM text(255), PesoLordo text(255), PesoNetto text(255), " &
                "DataOraRitiro text(255), DataInizioTrasporto text(255), Resa text(255), " &
                "Indirizzo text(255), Civico text(255), CAP text(255), " &
                "Comune text(255), Provincia text(255), " &
                "Nazione text(255), DataOraConsegna text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiDDTFP"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' Besides the two ids, the table has only Numero and Data, both text, so a numeric
            ' Numero is stored and compared as a string.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiDDTFP (ID int auto_increment primary key, IDFattura int, IDFatt int, Numero text(255), Data text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaDatiPagamento"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' The column is named OmportoPagamento, and code reading or writing this table must
            ' use that spelling exactly. IBAN, ABI, CAB and BIC are text(255), which keeps leading
            ' zeros in bank codes.
            mySQLStr = "create table FattureElettronicheCorpoSalvaDatiPagamento (ID int auto_increment primary key, IDFattura int, IDFatt int, CondizioniPagamento text(255), Beneficiario text(255), ModalitaPagamento text(255), DataRifTerminiPagamento text(255), GiorniTerminiPagamento text(255), DataScadenzaPagamento text(255), OmportoPagamento text(255), CodUfficioPostale text(255), CognomeQuietanza text(255), NomeQuietanza text(255), CFQuietanza text(255), TitoloQuietanza text(255), IstitutoFinanziario text(255), IBAN text(255), ABI text(255), CAB text(255), BIC text(255), ScontoPagamentoAnticipato text(255), DataLimitePagamentoAnticipato text(255), PenalitaPagamentoRitardato text(255), DataDecorrenzaPenale text(255), CodicePagamento text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Try
            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If


            ' Allegati is the last table probed. If it already exists, the method goes straight to
            ' the outer Finally.
            mySQLStr = "SELECT count(*) FROM FattureElettronicheCorpoSalvaAllegati"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            my_Reader = my_Command.ExecuteReader
            my_Reader.Read()

            Dim conta = my_Reader.Item(0)
            my_Reader.Close()
            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        Catch ex As Exception

            If mconn.State = ConnectionState.Closed Then
                mconn.Open()
            End If

            ' This is the last table checked; nothing runs after this block. Allegato is declared
            ' longtext, the same type used for ModChiaro, ModXML and FileFirmato, while the columns
            ' describing it are text(255).
            mySQLStr = "create table FattureElettronicheCorpoSalvaAllegati(ID int auto_increment primary key, IDFattura int, IDFatt int, Allegato longtext, NomeAllegato text(255), AlgoritmoDiCompressione text(255), FormatoAllegato text(255), DescrizioneAllegato text(255))"
            my_Command = New MySql.Data.MySqlClient.MySqlCommand(mySQLStr, mconn)
            dataA_Command = my_Command.ExecuteScalar

            If mconn.State = ConnectionState.Open Then
                mconn.Close()
            End If

        End Try

        Finally
            ' Runs on every path, including when an inner Catch threw. Closing a connection that a
            ' block has already closed raises no error, so this call needs no state check.
            mconn.Close()
        End Try

    End Sub

End Class
