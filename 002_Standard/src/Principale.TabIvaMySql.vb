' Makes sure a set of MySQL tables, one column and some seed rows exist, and creates and seeds
' whatever is absent. Each method builds its own connection from the address, database, user and
' password text boxes of the form, so those fields must be filled before any of them runs. Most
' methods follow one pattern: a cheap SELECT probes the table or column, and any exception from it
' sends control into Catch, which creates the object and inserts initial data. The three Iva
' tables get one row for each existing record in Preventivi, Ordinazioni or RicevuteFiscali, with
' the fourth rate chosen by that record's date.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports Microsoft.Office.Interop
Imports System.ServiceModel

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates PermessoListini with a single row, ID 1, when the probe on it fails. PassList is an
    ''' empty string when the stored install date is later than the cutoff in Data1, and a fixed
    ''' non-empty value otherwise. If the table already exists, nothing is written.
    ''' </summary>
    Private Sub iTabPermessoListini()
        ' The connection string is rebuilt from the form's text boxes on every call, so edits to
        ' them apply the next time a method runs; the 30-second connect timeout bounds each Open
        ' below.
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Data1 As Date
        Dim dataI As Date
        Dim Ris
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            ' The count itself is never used; the query only serves to throw when the table is
            ' missing. Any exception here, including a failed Open, leads into the Catch branch.
            Comando = "SELECT count(*) FROM PermessoListini"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            ' Reaching this point means the table exists, and the method leaves it unchanged.
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            ' Nothing guards the Catch code, so a failure while creating or seeding propagates to
            ' the caller after Finally closes the connection.
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "create table PermessoListini (ID int primary key, PassList VARCHAR(10))"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ' Creation and seeding are separate statements, and MySQL commits DDL implicitly. If a
            ' later step fails, the empty table stays, the probe succeeds on later calls, and no
            ' seed row is added.
            Ris = ComandoMysql.ExecuteScalar
            Comando = "SELECT count(*) FROM DatiSoftware"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            ' Today's date is the fallback when DatiSoftware has no rows; otherwise DataInstall
            ' from the row with ID 0 replaces it.
            dataI = Date.Today
            If Ris > 0 Then
                Comando = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
                ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                ReadDatabase = ComandoMysql.ExecuteReader
                ReadDatabase.Read()
                dataI = ReadDatabase.Item(0)
                ReadDatabase.Close()
            End If
            Data1 = CType("20/03/2013", Date)
            ' The comparison is strict, so an install date equal to the cutoff takes the Else
            ' branch and gets the non-empty PassList.
            If dataI > Data1 Then
                Comando = "INSERT INTO PermessoListini (ID,PassList) values (1,'')"
            Else
                Comando = "INSERT INTO PermessoListini (ID,PassList) values (1,'TORVALIO33')"
            End If
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ' ExecuteScalar returns Nothing for an INSERT, and the result kept in Ris is not read
            ' afterwards.
            Ris = ComandoMysql.ExecuteScalar
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            ' Finally runs after both branches, so the connection is closed even when creation
            ' throws; the State check makes a second Close a no-op.
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates ListiniV with one counter row, ID 1 with Numero 0, when the probe on the table
    ''' fails; an existing table is left untouched.
    ''' </summary>
    Private Sub iTabAGGxListini()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM ListiniV"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "create table ListiniV (ID int primary key, Numero int)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar
            ' The seed row is written on the same open connection right after the table is
            ' created. If this insert fails, the empty table remains and later calls do not add
            ' the row, because the probe then succeeds.
            Comando = "INSERT INTO ListiniV (ID,Numero) values (1,0)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same pattern as iTabAGGxListini for AggiornamentiV: a missing table is created with
    ''' one row, ID 1 and Numero 0.
    ''' </summary>
    Private Sub iTabAGGxAGG()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM AggiornamentiV"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "create table AggiornamentiV (ID int primary key, Numero int)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar
            Comando = "INSERT INTO AggiornamentiV (ID,Numero) values (1,0)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the IPC column to Fatture when a query naming it fails, then sets it to 0 on every
    ''' existing row.
    ''' </summary>
    Private Sub iTabFatturaIvaPerCassa()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            ' count(IPC) is used only because it fails when the column does not exist; its value,
            ' the number of non-NULL IPC entries, is discarded.
            Comando = "SELECT count(IPC) FROM Fatture"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "alter table Fatture add column IPC int"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar
            ' Without this update the new column would hold NULL on existing rows, because the
            ' ALTER gives it no default.
            Comando = "UPDATE Fatture SET IPC=0"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ComandoMysql.ExecuteScalar()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a MOD2 row with six empty CampoA fields into Table19 if none exists. Unlike the
    ''' other methods, it never creates the table, and its Catch is empty, so any error, including a
    ''' missing table, ends the method silently.
    ''' </summary>
    Private Sub iTab19ModuloMOD2()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM Table19 WHERE CODICE='MOD2'"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            ' Ris holds the count as an Object, so this comparison is late-bound. A count of 2 or
            ' more also skips the insert, so existing MOD2 rows are kept as they are.
            If Ris = 0 Then
                Comando = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES ('MOD2','','','','','','')"
                ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                Ris = ComandoMysql.ExecuteScalar
            End If
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception

        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates IvaPreventivi when the probe fails and fills it with one row per Preventivi record,
    ''' storing that record's ID in IDFattura plus four rates. Any failure during the fill drops the
    ''' new table and rethrows, so the exception reaches the caller after Finally closes the
    ''' connection.
    ''' </summary>
    Private Sub iTabIvaPreventivi()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Dim RisB
        Dim DataE
        Dim Data As Date
        Dim Indice As Integer
        Dim Righe As DataTable
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM IvaPreventivi"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            ' ID is AUTO_INCREMENT, so the inserts below give only IDFattura and the four rates.
            Comando = "create table IvaPreventivi (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar

            ' This count decides whether to fill the table and sets the loop bound below. It comes
            ' from a separate query from the one that loads the rows.
            Comando = "SELECT count(*) FROM Preventivi"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()

            If Ris > 0 Then
                Comando = "SELECT ID,Giorno,Mese,Anno FROM Preventivi"
                ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                ReadDatabase = ComandoMysql.ExecuteReader
                Righe = New DataTable
                ' Load reads the whole result into the DataTable, so the reader can be closed
                ' before the inserts run; a MySQL connection allows only one open reader at a
                ' time.
                Righe.Load(ReadDatabase)
                ReadDatabase.Close()
                Try
                ' Indice runs from 0 to the earlier count minus one, so the loop expects Righe to
                ' hold that many rows; with a count of 3 it reads rows 0, 1 and 2.
                For Indice = 0 To (Ris - 1)
                    ' The date is built from Giorno, Mese and Anno. For example, 5, 3 and 2012
                    ' give 5 March 2012.
                    Data = DateSerial(CInt(Righe.Rows(Indice).Item(3)), CInt(Righe.Rows(Indice).Item(2)), CInt(Righe.Rows(Indice).Item(1)))
                    ' DateSerial has already normalised out-of-range parts before this comparison;
                    ' for example, Giorno 32 rolls into the following month, and that rolled date
                    ' is what gets compared with DataE.
                    DataE = New Date(2011, 9, 17)
                    ' Documents before the cutoff get 20 as the fourth rate and later ones 21. The
                    ' first three rates are always 0, 4 and 10.
                    If Data < DataE Then
                        Comando = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,20)"
                    Else
                        Comando = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,21)"
                    End If
                    ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                    RisB = ComandoMysql.ExecuteScalar
                Next Indice
                Catch
                    ' A partly filled table is removed so that the next start creates and fills it again.
                    Comando = "DROP TABLE IvaPreventivi"
                    ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                    ' ExecuteNonQuery removes the table, and a bare Throw then rethrows the
                    ' original exception with its stack trace intact.
                    ComandoMysql.ExecuteNonQuery()
                    Throw
                End Try
            End If
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates IvaOrdinazioni and fills it from the rows of Ordinazioni, using the same cutoff and
    ''' rates as iTabIvaPreventivi. There is no inner handler here, so rows inserted before a
    ''' failure stay in the table; because the probe then succeeds on later calls, the fill is not
    ''' attempted again.
    ''' </summary>
    Private Sub iTabIvaOrdinazioni()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Dim RisB
        Dim DataE
        Dim Data As Date
        Dim Indice As Integer
        Dim Righe As DataTable
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM IvaOrdinazioni"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "create table IvaOrdinazioni (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar

            Comando = "SELECT count(*) FROM Ordinazioni"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()

            If Ris > 0 Then
                Comando = "SELECT ID,Giorno,Mese,Anno FROM Ordinazioni"
                ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                ReadDatabase = ComandoMysql.ExecuteReader
                Righe = New DataTable
                Righe.Load(ReadDatabase)
                ReadDatabase.Close()
                ' Each Ordinazioni row's date is built from Anno, Mese and Giorno (columns 3, 2
                ' and 1) and compared with DataE: earlier rows get 20 as IVA4 and the rest get 21.
                For Indice = 0 To (Ris - 1)
                    Data = DateSerial(CInt(Righe.Rows(Indice).Item(3)), CInt(Righe.Rows(Indice).Item(2)), CInt(Righe.Rows(Indice).Item(1)))
                    DataE = New Date(2011, 9, 17)
                    If Data < DataE Then
                        Comando = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,20)"
                    Else
                        Comando = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,21)"
                    End If
                    ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                    RisB = ComandoMysql.ExecuteScalar
                Next Indice
            End If
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills IvaRicFisc from RicevuteFiscali with the same pattern as iTabIvaOrdinazioni, and
    ''' likewise rows already written stay in place when an insert fails.
    ''' </summary>
    Private Sub iTabIvaRicFisc()
        Dim ConnessioneMysql As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
        Dim Comando As String
        Dim ComandoMysql As MySqlCommand
        Dim ReadDatabase As MySqlDataReader
        Dim Ris
        Dim RisB
        Dim DataE
        Dim Data As Date
        Dim Indice As Integer
        Dim Righe As DataTable
        Try
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "SELECT count(*) FROM IvaRicFisc"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Catch ex As Exception
            If ConnessioneMysql.State = ConnectionState.Closed Then
                ConnessioneMysql.Open()
            End If
            Comando = "create table IvaRicFisc (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            Ris = ComandoMysql.ExecuteScalar

            Comando = "SELECT count(*) FROM RicevuteFiscali"
            ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
            ReadDatabase = ComandoMysql.ExecuteReader
            ReadDatabase.Read()
            Ris = ReadDatabase.Item(0)
            ReadDatabase.Close()

            If Ris > 0 Then
                Comando = "SELECT ID,Giorno,Mese,Anno FROM RicevuteFiscali"
                ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                ReadDatabase = ComandoMysql.ExecuteReader
                Righe = New DataTable
                Righe.Load(ReadDatabase)
                ReadDatabase.Close()
                ' A row dated exactly on the cutoff is not less than DataE, so it takes the Else
                ' branch and gets 21.
                For Indice = 0 To (Ris - 1)
                    Data = DateSerial(CInt(Righe.Rows(Indice).Item(3)), CInt(Righe.Rows(Indice).Item(2)), CInt(Righe.Rows(Indice).Item(1)))
                    DataE = New Date(2011, 9, 17)
                    If Data < DataE Then
                        Comando = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,20)"
                    Else
                        Comando = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Righe.Rows(Indice).Item(0) & ",0,4,10,21)"
                    End If
                    ComandoMysql = New MySqlCommand(Comando, ConnessioneMysql)
                    RisB = ComandoMysql.ExecuteScalar
                Next Indice
            End If
            ' The same close is repeated in Finally, where the State check skips it because the
            ' connection is already closed.
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        Finally
            If ConnessioneMysql.State = ConnectionState.Open Then
                ConnessioneMysql.Close()
            End If
        End Try

    End Sub

End Class
