' Upgrades the schema of the Access database whose file path is in TextBox5, with each routine
' opening its own Jet OLE DB connection. All routines except Tab19ModuloMOD2 probe a table or
' column with a SELECT and treat any exception from that probe as a sign that it is missing, so
' they build it inside the Catch block. The four VAT routines create a per-document rate table and
' then fill it with one row per existing quote, order, receipt or summary invoice, picking the
' fourth rate from that document's date. Tab19ModuloMOD2 instead adds a default row when none
' exists and hides its own errors.
Imports System.ServiceModel
Imports System.Globalization.CultureInfo
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO.StringReader
Imports System.Globalization.NumberFormatInfo
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Convert
Imports System.Object
Imports System.Math
Imports System.Exception
Imports Variabili


Partial Public Class Principale
    Inherits System.Windows.Forms.Form


#Region "Aggiornamenti"

    ''' <summary>
    ''' Ensures that table AggiornamentiV exists. Success or failure of the count query decides the
    ''' path, not its value. Any exception from the probe leads to the create, not only a missing
    ''' table. If the create or the insert then throws, that exception leaves the method from inside
    ''' the Catch block.
    ''' </summary>
    Private Sub TabAGGxAGG()
        Dim conn As OleDbConnection

        ' The Jet provider takes the database file path straight from TextBox5.Text. The
        ' connection is local to this call and is not shared with the other routines.
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & _
                                TextBox5.Text & ";" & _
                                "Persist Security Info=False")
        Try
            Dim query As String
            ' A newly built connection starts closed, so this opens it.
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(*) FROM AggiornamentiV"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            ' The probe may have failed after the connection was opened, for example on the SELECT
            ' itself, so the state is checked before opening again.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            ' ID is a plain int rather than Counter, so the seed row below has to supply ID 1
            ' itself.
            query = "create table AggiornamentiV (ID int primary key, Numero int)"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            ' Seeds the single row with Numero 0, so later reads of AggiornamentiV find a starting
            ' value.
            query = "INSERT INTO AggiornamentiV (ID,Numero) values (1,0)"
            Dim cmd As New OleDbCommand(query, conn)
            Dim adapter As OleDbDataAdapter = cmd.ExecuteScalar
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

#End Region


#Region "Fatture"

#Region "Tabelle"
    ''' <summary>
    ''' Ensures that Fatture has an int column IPC. count(IPC) fails only when the column cannot be
    ''' resolved, because on an existing column it just counts the non-null values. The Catch then
    ''' adds the column and fills it.
    ''' </summary>
    Private Sub TabFatturaIvaPerCassa()
        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & _
                                TextBox5.Text & ";" & _
                                "Persist Security Info=False")
        Try
            Dim query As String
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(IPC) FROM Fatture"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            query = "alter table Fatture add column IPC int"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            ' The new column has no default, so existing invoices would hold no value without this
            ' update. Afterwards every row has IPC = 0.
            query = "UPDATE Fatture SET IPC=0"
            cmd2 = New OleDbCommand(query, conn)
            cmd2.ExecuteScalar()
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

#End Region

#End Region


#Region "Ordini"

#Region "Tabelle"

#End Region

#End Region

#Region "Moduli"

#Region "MOD2"
    ''' <summary>
    ''' Makes sure Table19 holds a row whose CODICE is 'MOD2'. If none exists, it inserts one with
    ''' the six CampoA fields set to empty strings.
    ''' </summary>
    Private Sub Tab19ModuloMOD2()
        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                 "Data Source=" & _
                                TextBox5.Text & ";" & _
                                 "Persist Security Info=False")

        Try
            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim query As String = "SELECT count(*) FROM Table19 WHERE CODICE='MOD2'"
            Dim cmd3 As New OleDbCommand(query, conn)
            Dim myreader3 = cmd3.ExecuteReader()

            myreader3.Read()

            Dim Contatore As Object = myreader3(0)
            myreader3.Close()

            ' Contatore is an Object, and it is compared with 0 through late binding. Only a count
            ' of exactly 0 inserts a row. Two or more existing MOD2 rows are left untouched.
            If Contatore = 0 Then
                query = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES ('MOD2','','','','','','')"
                Dim cmd2 As New OleDbCommand(query, conn)
                Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            End If
            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception
            ' Unlike the other routines, the Catch here creates nothing and does not rethrow. A
            ' missing Table19, or a failed insert, only closes the connection and returns quietly.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

#End Region

#End Region

#Region "Preventivi"

#Region "Tabelle"

    ''' <summary>
    ''' Builds IvaPreventivi the first time it is missing and fills it with one row of rates per
    ''' quote. If the backfill fails, the inner handler undoes the table creation and passes the
    ''' error on. An error from the create itself also leaves the method.
    ''' </summary>
    Private Sub TabIvaPreventivi()

        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                        "Data Source=" & TextBox5.Text & ";" & _
                                         "Persist Security Info=False")

        Try
            Dim query As String
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(*) FROM IvaPreventivi"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            ' Because ID is a Counter (autonumber) column, the inserts below can leave it out.
            query = "create table IvaPreventivi (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            Try

            Dim cmd As OleDbCommand
            Dim myData As OleDbDataReader


            Dim Contatore As Object
            ' The row count is read first because it bounds the loop below. Each pass calls Read
            ' once without checking its result, so the loop relies on the count matching the rows
            ' that the second SELECT returns.
            query = "SELECT count(*) FROM Preventivi"
            cmd = New OleDbCommand(query, conn)
            myData = cmd.ExecuteReader
            myData.Read()
            Contatore = myData(0)
            myData.Close()

            If Contatore > 0 Then
                query = "SELECT ID,Giorno,Mese,Anno FROM Preventivi"
                Dim cmd3 As New OleDbCommand(query, conn)
                Dim myData2 As OleDbDataReader = cmd3.ExecuteReader()
                Dim IntCont As Integer
                Dim Data As Date
                ' With 3 quotes, IntCont runs 0, 1, 2, which gives three reads and three inserts.
                ' With 0 quotes, the If above skips the whole block.
                For IntCont = 0 To Contatore - 1
                    Dim cmd7 As OleDbCommand
                    Dim adapter7 As OleDbDataAdapter
                    ' Each pass moves the reader one row on. A null or out-of-range Giorno, Mese
                    ' or Anno makes CInt or New Date throw, which sends control to the handler
                    ' below.
                    myData2.Read()
                    ' The Date is built from its day, month and year parts, so it does not
                    ' depend on the current culture. For example, Giorno 5, Mese 3,
                    ' Anno 2012 gives 5 March 2012.
                    Data = New Date(CInt(myData2(3)), CInt(myData2(2)), CInt(myData2(1)))
                    'Controlla data per assegnare le aliquote iva
                    If Data < New Date(2011, 9, 17) Then
                        ' The first three rates are fixed at 0, 4 and 10, and only the fourth
                        ' depends on the date. The comparisons are strict, so Giorno 16, Mese 9,
                        ' Anno 2011 gives 20. Giorno 30, Mese 9, Anno 2013 fails the first test
                        ' and passes the second, giving 21. Giorno 1, Mese 10, Anno 2013 reaches
                        ' the Else and gives 22.
                        query = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    ElseIf Data < New Date(2013, 10, 1) Then
                        query = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    Else
                        query = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                    End If
                    cmd7 = New OleDbCommand(query, conn)
                    ' OLE DB matches parameters by position, so this value fills the single ? in
                    ' the query. It is the current quote's ID, stored as IDFattura.
                    cmd7.Parameters.AddWithValue("IDFattura", myData2(0))
                    adapter7 = cmd7.ExecuteScalar

                Next
                myData2.Close()
            End If
            Catch ex2 As Exception
                ' A partly filled table is removed, so the next run builds it again.
                conn.Close()
                ' Closing and reopening gives the drop a connection free of the reader that was
                ' left open by the failed loop.
                conn.Open()
                Dim cmd9 As New OleDbCommand("drop table IvaPreventivi", conn)
                cmd9.ExecuteNonQuery()
                ' Throw rethrows ex2 to the caller with its original stack. If the drop itself
                ' fails, that new exception leaves the method instead.
                Throw
            Finally
                ' Runs after a full backfill and also after the rethrow, so the connection is
                ' closed on both paths.
                If conn.State = ConnectionState.Open Then conn.Close()
            End Try
        End Try
    End Sub

#End Region
#End Region

#Region "Ordinazioni"

#Region "Tabelle"

    ''' <summary>
    ''' Same build-and-backfill steps as TabIvaPreventivi, applied to Ordinazioni and
    ''' IvaOrdinazioni, with the same date thresholds and rates.
    ''' </summary>
    Private Sub TabIvaOrdinazioni()

        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                        "Data Source=" & TextBox5.Text & ";" & _
                                         "Persist Security Info=False")
        Try
            Dim query As String
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(*) FROM IvaOrdinazioni"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            query = "create table IvaOrdinazioni (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            Try

            Dim cmd As OleDbCommand
            Dim myData As OleDbDataReader

            Dim Contatore As Object
            ' The count bounds the loop, so it must match the rows that the SELECT on Ordinazioni
            ' returns.
            query = "SELECT count(*) FROM Ordinazioni"
            cmd = New OleDbCommand(query, conn)
            myData = cmd.ExecuteReader
            myData.Read()
            Contatore = myData(0)
            myData.Close()

            If Contatore > 0 Then
                query = "SELECT ID,Giorno,Mese,Anno FROM Ordinazioni"
                Dim cmd3 As New OleDbCommand(query, conn)
                Dim myData2 As OleDbDataReader = cmd3.ExecuteReader()
                Dim IntCont As Integer
                Dim Data As Date
                For IntCont = 0 To Contatore - 1
                    Dim cmd7 As OleDbCommand
                    Dim adapter7 As OleDbDataAdapter
                    myData2.Read()
                    ' The date is built from its parts, as for quotes.
                    Data = New Date(CInt(myData2(3)), CInt(myData2(2)), CInt(myData2(1)))
                    'Controlla data per assegnare le aliquote iva
                    If Data < New Date(2011, 9, 17) Then
                        query = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    ElseIf Data < New Date(2013, 10, 1) Then
                        query = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    Else
                        query = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                    End If
                    cmd7 = New OleDbCommand(query, conn)
                    ' The order's ID fills the positional ? as IDFattura.
                    cmd7.Parameters.AddWithValue("IDFattura", myData2(0))
                    adapter7 = cmd7.ExecuteScalar

                Next
                myData2.Close()
            End If
            Catch ex2 As Exception
                ' As for quotes, the connection is reset so that IvaOrdinazioni can be dropped.
                ' The next run's probe then fails again and rebuilds the table.
                conn.Close()
                conn.Open()
                Dim cmd9 As New OleDbCommand("drop table IvaOrdinazioni", conn)
                cmd9.ExecuteNonQuery()
                Throw
            Finally
                If conn.State = ConnectionState.Open Then conn.Close()
            End Try
        End Try
    End Sub

#End Region
#End Region

#Region "Ricevute Fiscali"

#Region "Tabelle"


    ''' <summary>
    ''' Same build-and-backfill steps as TabIvaPreventivi, applied to RicevuteFiscali and
    ''' IvaRicFisc.
    ''' </summary>
    Private Sub TabIvaRicFisc()

        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                        "Data Source=" & TextBox5.Text & ";" & _
                                         "Persist Security Info=False")

        Try
            Dim query As String
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(*) FROM IvaRicFisc"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            query = "create table IvaRicFisc (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            Try

            Dim cmd As OleDbCommand
            Dim myData As OleDbDataReader
            Dim Contatore As Object

            ' Reads the receipt count that bounds the loop. If RicevuteFiscali is missing, this
            ' throws and IvaRicFisc is dropped again.
            query = "SELECT count(*) FROM RicevuteFiscali"
            cmd = New OleDbCommand(query, conn)
            myData = cmd.ExecuteReader
            myData.Read()
            Contatore = myData(0)
            myData.Close()

            If Contatore > 0 Then
                query = "SELECT ID,Giorno,Mese,Anno FROM RicevuteFiscali"
                Dim cmd3 As New OleDbCommand(query, conn)
                Dim myData2 As OleDbDataReader = cmd3.ExecuteReader()
                Dim IntCont As Integer
                Dim Data As Date
                For IntCont = 0 To Contatore - 1
                    Dim cmd7 As OleDbCommand
                    Dim adapter7 As OleDbDataAdapter
                    myData2.Read()
                    ' The date is built from its parts, as for quotes.
                    Data = New Date(CInt(myData2(3)), CInt(myData2(2)), CInt(myData2(1)))
                    'Controlla data per assegnare le aliquote iva
                    If Data < New Date(2011, 9, 17) Then
                        query = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    ElseIf Data < New Date(2013, 10, 1) Then
                        query = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    Else
                        query = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                    End If
                    cmd7 = New OleDbCommand(query, conn)
                    ' The receipt's ID is stored as IDFattura.
                    cmd7.Parameters.AddWithValue("IDFattura", myData2(0))
                    adapter7 = cmd7.ExecuteScalar
                Next
                myData2.Close()
            End If
            Catch ex2 As Exception
                conn.Close()
                conn.Open()
                ' Removes the partly filled IvaRicFisc before the error is rethrown.
                Dim cmd9 As New OleDbCommand("drop table IvaRicFisc", conn)
                cmd9.ExecuteNonQuery()
                Throw
            Finally
                If conn.State = ConnectionState.Open Then conn.Close()
            End Try
        End Try
    End Sub


#End Region
#End Region

#Region "Fatture Riepilogative"

#Region "Tabelle"

    ''' <summary>
    ''' Same build-and-backfill steps as TabIvaPreventivi, applied to FattureR and IvaFattureR.
    ''' </summary>
    Private Sub TabIvaFattureR()
        Dim conn As OleDbConnection

        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                        "Data Source=" & TextBox5.Text & ";" & _
                                         "Persist Security Info=False")
        Try
            Dim query As String
            If conn.State = ConnectionState.Closed Then conn.Open()
            query = "SELECT count(*) FROM IvaFattureR"
            Dim cmd4 As New OleDbCommand(query, conn)
            Dim myreader4 = cmd4.ExecuteReader()
            myreader4.Read()
            Dim Contatore As Object = myreader4(0)
            myreader4.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim query As String
            query = "create table IvaFattureR (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd2 As New OleDbCommand(query, conn)
            Dim adapter2 As OleDbDataAdapter = cmd2.ExecuteScalar
            Try

            Dim cmd As OleDbCommand
            Dim myData As OleDbDataReader

            Dim Contatore As Object
            ' The summary-invoice count bounds the loop that reads FattureR.
            query = "SELECT count(*) FROM FattureR"
            cmd = New OleDbCommand(query, conn)
            myData = cmd.ExecuteReader
            myData.Read()
            Contatore = myData(0)
            myData.Close()

            If Contatore > 0 Then
                query = "SELECT ID,Giorno,Mese,Anno FROM FattureR"
                Dim cmd3 As New OleDbCommand(query, conn)
                Dim myData2 As OleDbDataReader = cmd3.ExecuteReader()
                Dim IntCont As Integer
                Dim Data As Date
                For IntCont = 0 To Contatore - 1
                    Dim cmd7 As OleDbCommand
                    Dim adapter7 As OleDbDataAdapter
                    myData2.Read()
                    ' The date is built from its parts, as for quotes.
                    Data = New Date(CInt(myData2(3)), CInt(myData2(2)), CInt(myData2(1)))
                    'Controlla data per assegnare le aliquote iva
                    If Data < New Date(2011, 9, 17) Then
                        query = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    ElseIf Data < New Date(2013, 10, 1) Then
                        query = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    Else
                        query = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                    End If
                    cmd7 = New OleDbCommand(query, conn)
                    ' The summary invoice's ID fills the positional ? as IDFattura.
                    cmd7.Parameters.AddWithValue("IDFattura", myData2(0))
                    adapter7 = cmd7.ExecuteScalar

                Next
                myData2.Close()
            End If
            Catch ex2 As Exception
                conn.Close()
                conn.Open()
                ' Removes the partly filled IvaFattureR, so the next run's probe fails and the
                ' table is rebuilt from the start.
                Dim cmd9 As New OleDbCommand("drop table IvaFattureR", conn)
                cmd9.ExecuteNonQuery()
                Throw
            Finally
                ' Closes the connection whether the backfill finished or the error was rethrown.
                If conn.State = ConnectionState.Open Then conn.Close()
            End Try
        End Try
    End Sub


#End Region
#End Region

End Class
