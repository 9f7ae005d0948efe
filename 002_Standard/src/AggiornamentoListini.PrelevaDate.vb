' Ensures that a group of local tables sharing one product-and-price schema exist, and shows on
' the form the stored date for each of several entries in DateListini. Each Tab method probes its
' table with a count query on objConnectionLOC; if the probe throws, its Catch block creates the
' table with a fixed column list. CaricaDate builds today's date as a year-month-day string in
' DataOggi. Each CaricaDati method reads one DateListini row over objConnection and writes the
' formatted date to its own label. Both connections are shared form fields: each method opens its
' connection only when it is closed, and closes it on the normal path.
Imports System.Data.OleDb

Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

#Region "Creazione tabelle per aziende"
    ''' <summary>
    ''' Probe-then-create: the count query succeeds only when the table can be read. Any exception
    ''' it raises sends control to the Catch block that issues CREATE TABLE, not only a missing
    ''' table.
    ''' </summary>
    Private Sub TabPolar()
        Dim sql As String
        Try
            ' Checking the state first lets the method run whether or not an earlier caller left
            ' the shared connection open.
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' count(*) serves as an existence check here, because the statement fails when the
            ' table is absent, which is the signal the Catch block depends on.
            sql = "SELECT count(*) FROM Polar"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            ' The reader is closed before the connection, since an open reader keeps the OleDb
            ' connection busy for any other command.
            _read.Close()

            ' Handing the connection back closed means the next Tab method, or any other user of
            ' objConnectionLOC, opens it again itself.
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            ' When the probe fails after opening, the connection may still be open, so it is only
            ' opened if closed. The create has no Catch of its own, so a failed create propagates to
            ' the caller.
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            ' COUNTER makes ID an auto-numbered primary key, text(255) columns hold up to 255
            ' characters, and the two prices are double. Each table created in this region gets
            ' these same thirteen columns.
            sql = "create table Polar (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            Try
                CreaTabella = New OleDbCommand(sql, objConnectionLOC)
                ' With DDL there is no result set, so ExecuteScalar returns Nothing and
                ' RispostaLOC receives no data.
                RispostaLOC = CreaTabella.ExecuteScalar()
            Finally
                ' The Finally closes the connection even when CREATE TABLE throws, before that
                ' exception leaves the method.
                If objConnectionLOC.State = ConnectionState.Open Then
                    objConnectionLOC.Close()
                End If
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Same probe-then-create steps as the method above, for its own table name. Here the create
    ''' runs with no Try around it, so the close below is reached only when the create succeeds.
    ''' </summary>
    Private Sub TabDerigo()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The table name appears in both the probe and the CREATE statement. If only one is
            ' renamed, the probe keeps failing and each later call attempts the create again.
            sql = "SELECT count(*) FROM Derigo"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            ' The probe may have thrown before or after the connection was opened, hence the state
            ' check before reopening.
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            ' PrezzoA and PrezzoV are declared double, so prices are stored as floating-point
            ' numbers rather than text.
            sql = "create table Derigo (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same existence check for another table. If the connection cannot be opened at all, the Catch
    ''' tries to open it a second time, and that failure propagates to the caller.
    ''' </summary>
    Private Sub TabSover()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' The probe only needs to run without error. The count itself does not decide
            ' anything.
            sql = "SELECT count(*) FROM Sover"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            ' Same column list as the other tables here. A schema change has to be repeated in
            ' each CREATE statement of this region.
            sql = "create table Sover (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' An error on an existing table, such as a read failure, is also taken as absence. The CREATE
    ''' that follows then fails because the table exists, and that error propagates.
    ''' </summary>
    Private Sub TabMarchon()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            ' Table name used by both the probe and the create below.
            sql = "SELECT count(*) FROM Marchon"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            sql = "create table Marchon (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same probe-then-create sequence for its own table.
    ''' </summary>
    Private Sub TabMarcolin()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Marcolin"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            ' Runs only when the probe above has thrown.
            sql = "create table Marcolin (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same probe-then-create sequence for its own table. A successful probe leaves the table and
    ''' its rows untouched.
    ''' </summary>
    Private Sub TabSafilo()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM Safilo"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()


            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            sql = "create table Safilo (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same probe-then-create sequence for its own table.
    ''' </summary>
    Private Sub TabLuxOttica()
        Dim sql As String
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            sql = "SELECT count(*) FROM LuxOttica"

            Dim ricerca As New OleDbCommand(sql, objConnectionLOC)
            Dim _read As OleDbDataReader
            _read = ricerca.ExecuteReader()
            _read.Read()
            Dim c = _read(0)
            _read.Close()


            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            ' Column layout identical to the other tables created in this region.
            sql = "create table LuxOttica (ID COUNTER primary key ,CODBAR text(255), Linea text(255), Modello text(255),"
            sql += " Calibro text(255), Ponte text(255), Asta text(255), Colore text(255),"
            sql += " Tipologia text(255), CODEST text(255), PrezzoA double, PrezzoV double,"
            sql += " Fornitore text(255))"

            Dim CreaTabella As OleDbCommand
            Dim RispostaLOC As OleDbDataAdapter
            CreaTabella = New OleDbCommand(sql, objConnectionLOC)
            RispostaLOC = CreaTabella.ExecuteScalar()

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        End Try
    End Sub

#End Region
#Region "Preleva Date Listini"
    ''' <summary>
    ''' Builds today's date as year, month and day with no separators, adding a leading zero to
    ''' single-digit month and day values. For example, month 3 and day 12 give the year followed by
    ''' "03" and "12". The result goes to DataOggi, in the same layout the CaricaDati methods split
    ''' with Substring.
    ''' </summary>
    Private Sub CaricaDate()
        Dim giorno, mese As String
        ' Day runs from 1 to 31, so one leading zero is enough to make it two digits; the month
        ' check below works the same way for 1 to 12.
        If DateTime.Today.Day < 10 Then
            giorno = "0"
        Else
            giorno = ""
        End If
        If DateTime.Today.Month < 10 Then
            mese = "0"
        Else
            mese = ""
        End If
        ' The & operator converts the integer parts to strings. The year already has four digits
        ' for any year from 1000 on, so it needs no padding.
        DataOggi = DateTime.Today.Year & mese & DateTime.Today.Month & giorno & DateTime.Today.Day
    End Sub
    ''' <summary>
    ''' Reads the DateListini row for one Listino value, shows its date in Label4, and copies two
    ''' further columns into TextBox3 and TextBox4. SELECT * is read by position, so the third
    ''' column must hold the date string; reordering DateListini's columns changes what appears.
    ''' </summary>
    Private Sub CaricaDatiLuxottica()
        ' The open is outside the Try, so a connection failure propagates to the caller instead of
        ' showing "(Mai)".
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Luxottica'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            ' When no row matches, Read returns False and the indexer dr(2) then throws. The Catch
            ' turns that into "(Mai)".
            dr.Read()
            ' A DBNull in this column cannot convert to String, so that case also ends in the
            ' Catch.
            Dim riga As String = dr(2)

            ' These values are read before dr.Close because a closed reader no longer exposes
            ' them. If dr(2) has already thrown, the text boxes keep their previous contents.
            TextBox3.Text = dr(3).ToString
            TextBox4.Text = dr(4).ToString

            dr.Close()

            ' The all-zero value shows the same "(Mai)" text as a failed read and is not split
            ' into parts.
            If riga = "00000000" Then
                Label4.Text = "(Mai)"
            Else
                ' Splits the eight characters into year, month and day, so a stored "YYYYMMDD"
                ' shows as "(YYYY/MM/DD)". A value shorter than eight characters makes Substring
                ' throw, which also leads to "(Mai)".
                Label4.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label4.Text = "(Mai)"
        End Try
        ' Reached after success and after a handled failure alike, because the Catch does not
        ' rethrow.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as above for another Listino value, but only the date is used, and it is written
    ''' to Label30.
    ''' </summary>
    Private Sub CaricaDatiFromangroup()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ' The WHERE value must match the Listino text stored in DateListini. Any mismatch
            ' returns no row, and the label reads "(Mai)".
            ricerca = "SELECT * FROM DateListini WHERE Listino='Fromangroup'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            ' Only the date column is needed, so the reader is closed right after it and before
            ' the string is formatted.
            dr.Close()


            If riga = "00000000" Then
                Label30.Text = "(Mai)"
            Else
                Label30.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label30.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label24. If several rows share this Listino value, only the first
    ''' row the reader returns is shown.
    ''' </summary>
    Private Sub CaricaDatiVisibilia()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Visibilia'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()



            If riga = "00000000" Then
                Label24.Text = "(Mai)"
            Else
                Label24.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label24.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label22.
    ''' </summary>
    Private Sub CaricaDatiAllison()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ' The third column of the first matching row supplies the date. Other columns of the
            ' row are ignored.
            ricerca = "SELECT * FROM DateListini WHERE Listino='Allison'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()



            If riga = "00000000" Then
                Label22.Text = "(Mai)"
            Else
                Label22.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label22.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label20.
    ''' </summary>
    Private Sub CaricaDatiCibavision()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ' The Listino literal is written with its own capitalisation, and that is the text the
            ' WHERE compares against.
            ricerca = "SELECT * FROM DateListini WHERE Listino='CibaVision'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label20.Text = "(Mai)"
            Else
                Label20.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label20.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label42.
    ''' </summary>
    Private Sub CaricaDatiItaliaIndipendent()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='ItaliaIndipendent'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label42.Text = "(Mai)"
            Else
                Label42.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label42.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label40.
    ''' </summary>
    Private Sub CaricaDatiInottica()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Inottica'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label40.Text = "(Mai)"
            Else
                Label40.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label40.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label38.
    ''' </summary>
    Private Sub CaricaDatiPolaroid()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Polaroid'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label38.Text = "(Mai)"
            Else
                Label38.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label38.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label36.
    ''' </summary>
    Private Sub CaricaDatiSilhouette()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Silhouette'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label36.Text = "(Mai)"
            Else
                Label36.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label36.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label34.
    ''' </summary>
    Private Sub CaricaDatiVega()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Vega'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label34.Text = "(Mai)"
            Else
                Label34.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label34.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, writing to Label32. As in the others, any failure inside the Try shows "(Mai)",
    ''' while a failure to open the connection propagates.
    ''' </summary>
    Private Sub CaricaDatiMuller32()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim ricerca As Object
        Dim dr As OleDbDataReader
        Try
            ricerca = "SELECT * FROM DateListini WHERE Listino='Muller32'"
            cmd = New OleDbCommand(ricerca, objConnection)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim riga As String = dr(2)
            dr.Close()

            If riga = "00000000" Then
                Label32.Text = "(Mai)"
            Else
                Label32.Text = "(" & riga.Substring(0, 4) & "/" & riga.Substring(4, 2) & "/" & riga.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            Label32.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
#End Region

End Class
