' Makes sure a set of Jet tables exists in the Access database file whose path is in TextBox5, and
' creates whichever are missing. Each method builds and opens its own connection, then probes one
' table with SELECT count(ID). Any exception from that probe is taken to mean the table is absent,
' so the Catch reopens the connection if needed and runs one or two CREATE TABLE statements. The
' methods share no state except TextBox5 and need no particular call order; calling one again once
' its tables exist only repeats the probe.
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guarantees that the device's Temp table and its StoricoTemp history table both exist. Only
    ''' the Temp table is probed. If Temp is present, the method returns without checking the
    ''' history table, so a missing StoricoTemp table is not created on that path.
    ''' </summary>
    Private Sub TABDitronRS40EJ()
        ' A new connection object is made on every call and nothing is kept in a field, so every
        ' call starts from a Closed connection.
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        ' Receives the count from the probe query. Nothing in this method reads it again, so
        ' whether the Catch runs depends only on whether the query throws.
        Dim ProdottiEsistenti As Object
        ' The Jet 4.0 OLE DB provider opens the file named by the raw text of TextBox5. If that
        ' text is empty or points to no valid file, Open throws in the Try. The Catch's Open then
        ' throws again, and that second exception leaves the method once Finally has run.
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        ' Only a failure reaches the Catch. An empty table does not: count(ID) on it still returns
        ' one row holding 0.
        Try
            ' The connection was created two lines above and is still Closed, so Open always runs
            ' here.
            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' count(ID) needs the ID column. Every CREATE in this file defines ID as a COUNTER
            ' primary key, so the probe only fails when the table itself is missing or the file
            ' cannot be reached.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM DitronRS40EJTemp", MyConnection2)
            ' The exception that selects the Catch branch usually comes from here: Jet rejects a
            ' query on a table that does not exist.
            MyDataReader = MyCommand4.ExecuteReader()

            ' An aggregate with no GROUP BY returns exactly one row. Read moves onto it, and
            ' Item(0) gives, for example, 0 for a new table or 15 after fifteen inserts.
            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            ' The reader is closed before the connection because an open OleDbDataReader keeps the
            ' connection busy.
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            ' When the probe failed at ExecuteReader, the connection is still Open, so this check
            ' skips Open and reuses it. Only when Open itself failed is the connection Closed
            ' here, and this call tries once more.
            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            ' Column types: COUNTER is Jet's auto-increment type and backs the primary key.
            ' text(255) is the largest Jet Text size. Data and Ora are separate Date columns, and
            ' NumeroScontrino is a 32-bit int.
            MyCommand1 = New OleDbCommand("create table DitronRS40EJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            ' The CREATE runs for its effect. ExecuteScalar returns Nothing when there is no
            ' result set, and Nothing can be assigned to any reference variable. If Temp was
            ' missing but StoricoTemp already existed, this statement succeeds and the next CREATE
            ' throws, leaving only Temp newly created.
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            ' This history layout (CodiceFiscale, NumeroDocumento, NumeroDispositivo,
            ' DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo, CodEsito) is repeated
            ' column for column by every StoricoTemp CREATE in this file. Keep them identical when
            ' editing one.
            MyCommand = New OleDbCommand("create table StoricoTempDitronRS40EJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            ' Reached only when both CREATE statements succeed. An exception in either one skips
            ' this Close, and the Finally below closes the connection instead.
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            ' Finally runs on every path, including after the explicit Closes above. Calling Close
            ' on an OleDbConnection that is already closed raises no error.
            MyConnection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern as the method above, for another device's Temp and
    ''' StoricoTemp pair. The probe is again on the Temp table only.
    ''' </summary>
    Private Sub TABSystemConnectionElegance()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        ' Reads TextBox5 at call time, so the database it touches follows whatever path the form
        ' shows at that moment.
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM SystemConnectionEleganceP8vTemp", MyConnection2)
            ' A missing Temp table makes this throw and sends control to the Catch, which creates
            ' both tables.
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            ' Same Temp column list as the other paired methods: Dispositivo, Prezzo as double,
            ' CodiceFiscale, Data, Ora and NumeroScontrino.
            MyCommand1 = New OleDbCommand("create table SystemConnectionEleganceP8vTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempSystemConnectionEleganceP8v (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            ' If this second CREATE throws, for example because the history table already exists,
            ' the exception leaves the method after Finally closes the connection. The Temp table
            ' created just before stays in the file.
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            ' Closes the connection on both the success and failure paths of the Catch.
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern again. Temp is the probe table, and both Temp and StoricoTemp are created when
    ''' it is absent.
    ''' </summary>
    Private Sub TABNettuna7000p()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' The table name here differs from the one in the neighbouring method only by its
            ' trailing letter. Each is probed and created on its own.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM Nettuna7000pTemp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            MyCommand1 = New OleDbCommand("create table Nettuna7000pTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            ' DDL executed through ExecuteScalar; the first CREATE must succeed before the history
            ' table is attempted.
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempNettuna7000p (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the paired methods, this one probes and creates only the StoricoTemp history table.
    ''' No Temp table is made for this device here.
    ''' </summary>
    Private Sub TABCorisTechzero5()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' The probe targets the same table that the Catch creates, so one successful probe
            ' proves that everything this method manages already exists.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM StoricoTempCorisTechzero5", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand As OleDbCommand
            ' A single CREATE, so a failure here leaves nothing half-made. The history columns
            ' match every other StoricoTemp table in this file.
            MyCommand = New OleDbCommand("create table StoricoTempCorisTechzero5 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Probes the Temp table and, if it is absent, creates both Temp and StoricoTemp, as the paired
    ''' methods above do.
    ''' </summary>
    Private Sub TABNettuna7000()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' A populated or empty table both pass. Only an error diverts to table creation.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM Nettuna7000Temp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            ' Created first, so its existence is what later calls of this method detect.
            MyCommand1 = New OleDbCommand("create table Nettuna7000Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempNettuna7000 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same paired pattern: Temp is probed, and Temp plus StoricoTemp are created on failure.
    ''' </summary>
    Private Sub TABNettuna600()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' Throws when the Temp table is absent, which starts creation of both tables.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM Nettuna600Temp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            MyCommand1 = New OleDbCommand("create table Nettuna600Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempNettuna600 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            ' If the history table already exists while Temp did not, this line throws after Temp
            ' was created.
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same paired pattern for another device's Temp and StoricoTemp tables.
    ''' </summary>
    Private Sub TABNettunaJet()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try


            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' The probe decides everything. The history table is only looked at through the Catch
            ' when Temp is missing.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM NettunaJetTemp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            ' Temp columns match the other paired methods, so rows can be inserted with the same
            ' column list.
            MyCommand1 = New OleDbCommand("create table NettunaJetTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempNettunaJet (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same paired pattern: Temp is probed, and both tables are created when it is absent.
    ''' </summary>
    Private Sub TABChicago3i()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' A failed query here is the only trigger for the CREATE statements below.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM Chicago3iTemp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            MyCommand1 = New OleDbCommand("create table Chicago3iTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            ' History table for this device, with the shared StoricoTemp column list.
            MyCommand = New OleDbCommand("create table StoricoTempChicago3i (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same paired pattern for another device.
    ''' </summary>
    Private Sub TABNettuna3000()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' count(ID) relies on the COUNTER ID column that the CREATE below defines.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM Nettuna3000Temp", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand1 As OleDbCommand
            MyCommand1 = New OleDbCommand("create table Nettuna3000Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)", MyConnection2)
            Dim myReader As OleDbDataAdapter
            myReader = MyCommand1.ExecuteScalar()
            Dim MyCommand As OleDbCommand
            ' Runs only after the Temp CREATE above has succeeded on this connection.
            MyCommand = New OleDbCommand("create table StoricoTempNettuna3000 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Like the single-table method above, this probes and creates only the StoricoTemp history
    ''' table.
    ''' </summary>
    Private Sub TABNettuna250()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' The probe and the CREATE name the same table, so a successful probe means nothing is
            ' left to create.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM StoricoTempNettuna250", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand As OleDbCommand
            MyCommand = New OleDbCommand("create table StoricoTempNettuna250 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            ' Any error here, such as a locked or read-only database file, propagates to the
            ' caller after Finally runs.
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the table recording exported XML documents exists. It holds an auto-number ID
    ''' plus a TipoDocumento text and an IDDocumento int for each entry.
    ''' </summary>
    Private Sub TABFileXMLEsportato()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' Probes the same table that the Catch creates. An empty table counts as present.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM SistemaTSXMLEsportato", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand As OleDbCommand
            ' IDDocumento is a plain int with no index or uniqueness constraint, so the database
            ' itself does not reject repeated document ids.
            MyCommand = New OleDbCommand("create table SistemaTSXMLEsportato (ID COUNTER primary key, TipoDocumento text(255), IDDocumento int)", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            MyConnection2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the table of advance payments exists. It uses the same TipoDocumento and
    ''' IDDocumento pair as the exported-XML table, plus a DataPagamento Date.
    ''' </summary>
    Private Sub TABPagAntFix()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' Fails only when the table is absent or the file cannot be opened. Either case leads
            ' to the CREATE below.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM SistemaTSPagamentoAnticipato", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand As OleDbCommand
            ' ID is again a COUNTER primary key, which keeps later count(ID) probes of this table
            ' valid.
            MyCommand = New OleDbCommand("create table SistemaTSPagamentoAnticipato (ID COUNTER primary key, TipoDocumento text(255), IDDocumento int, DataPagamento Date)", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            MyConnection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Probes and creates only the StoricoTemp history table for this device. No Temp table is
    ''' involved.
    ''' </summary>
    Private Sub TABHondaRCH()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' The probe and the CREATE use the same table name. Change both together.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM StoricoTempHondaRCH", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand As OleDbCommand
            ' Shared StoricoTemp column list, identical to the other history tables in this file.
            MyCommand = New OleDbCommand("create table StoricoTempHondaRCH (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            MyConnection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same single-table pattern as the method above, for another device's StoricoTemp history
    ''' table.
    ''' </summary>
    Private Sub TABWINCORNIXDORFLINK()
        Dim MyConnection2 As System.Data.OleDb.OleDbConnection
        Dim MyDataReader As System.Data.OleDb.OleDbDataReader
        Dim ProdottiEsistenti As Object
        MyConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.TextBox5.Text & ";" & "Persist Security Info=False")

        Try

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If

            Dim MyCommand4 As OleDbCommand
            ' Success here means the history table exists, and the method does nothing more than
            ' close the connection.
            MyCommand4 = New OleDbCommand("SELECT count(ID) FROM StoricoTempWINCORNIXDORFLINK", MyConnection2)
            MyDataReader = MyCommand4.ExecuteReader()

            MyDataReader.Read()
            ProdottiEsistenti = MyDataReader.Item(0)
            MyDataReader.Close()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Catch ex As Exception

            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim MyCommand As OleDbCommand
            ' Created only when the probe above failed. If the failure had another cause and the
            ' table already exists, this CREATE throws and the exception leaves the method.
            MyCommand = New OleDbCommand("create table StoricoTempWINCORNIXDORFLINK (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))", MyConnection2)
            Dim myReader2 As OleDbDataAdapter
            myReader2 = MyCommand.ExecuteScalar()
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If

        Finally
            ' Runs last on every path and leaves no open connection behind.
            MyConnection2.Close()
        End Try
    End Sub

End Class
