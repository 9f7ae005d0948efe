' Copies every row of a local table, read through the OleDb connection objConnection, into an
' online MySQL table whose name is the local name plus "OL" and IDRete, reached through
' objConnection2. Each Sub reads the online column list to build the INSERT column list, and the
' local column list to decide how each value is written. It then inserts row by row, passing plain
' values as @v parameters collected by AggiungiValore and the shop name as @NomeLocale. Customer
' and glasses references are replaced by online IDs from the shared IDCliente and IDOcchiali
' pairs, so those arrays must be filled before either Sub runs. sincronizzaLentiSXOnLine also
' records in IDLENTESX each local row's first column beside the online ID it received.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb


Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every call inserts all local rows again, without checking what the online table already
    ''' holds. The row count taken first sets both the progress bar range and how many rows the loop
    ''' reads.
    ''' </summary>
    Private Sub sincronizzaLentiSXOnLine(ByVal NomeTabella As String)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' With a count of zero, no online connection is opened and only the closing steps at the
        ' end run.
        Dim statoDB As String = "SELECT Count(*) FROM " & NomeTabella
        Dim cmd2 As OleDbCommand = New OleDbCommand(statoDB, objConnection)
        Dim rdr2 As OleDbDataReader = cmd2.ExecuteReader()
        rdr2.Read()
        Dim Ris As Integer = rdr2.Item(0)
        rdr2.Close()

        If Ris > 0 Then
            ProgressBar12.Maximum = Ris
            Dim Conta As Integer = 0
            Dim Query As String = ""
            Dim Contatore As Integer = 0
            Dim Contacampi As Integer = 0
            Dim t As DataTable = New DataTable
            Dim t2 As DataTable = New DataTable
            Dim lunghezzacampi As Integer = 0
            Dim numerocampi As Integer = 0
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' Only the online table's column list is used from this read. Its column names, in
            ' their order, become the INSERT column list.
            Dim cmd As MySqlCommand = New MySqlCommand("Select * From " & NomeTabella & "OL" & IDRete, objConnection2)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()

            t.Load(reader)
            For Each col As DataColumn In t.Columns
                lunghezzacampi = lunghezzacampi + 1
            Next
            ' VB array bounds are upper indexes, so each array has one slot more than there are
            ' columns. The last slot stays Nothing, and the loops that use these arrays stop at
            ' the count minus one.
            Dim nometabella2(lunghezzacampi) As String
            Dim tipocolonna2(lunghezzacampi) As String
            t.Load(reader)

            For Each col As DataColumn In t.Columns
                nometabella2(Contacampi) = col.ColumnName
                tipocolonna2(Contacampi) = col.DataType.Name
                Contacampi = Contacampi + 1
            Next


            ' The local columns are read in the same order as the row values later, and their
            ' types decide how each value is written.
            Dim statoDBSt As String = "SELECT * FROM " & NomeTabella
            Dim cmd2St As OleDbCommand = New OleDbCommand(statoDBSt, objConnection)
            Dim rdr2St As OleDbDataReader = cmd2St.ExecuteReader()
            t2.Load(rdr2St)
            For Each col As DataColumn In t2.Columns
                numerocampi = numerocampi + 1
            Next
            Dim nomecolonna(numerocampi) As String
            Dim tipocolonna(numerocampi) As String
            t2.Load(rdr2St)

            For Each col As DataColumn In t2.Columns
                nomecolonna(Contatore) = col.ColumnName
                tipocolonna(Contatore) = col.DataType.Name
                Contatore = Contatore + 1
            Next

            ' With online columns A, B and C, the text becomes INSERT INTO name (A,B,C) VALUES
            ' (@NomeLocale, and each row's value list is appended after it. The first online
            ' column therefore always gets the shop name, so each row's values must fill the
            ' remaining online columns in order.
            Dim QueryOL As Object = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For ku = 0 To (lunghezzacampi - 1) Step 1
                QueryOL &= nometabella2(ku) & ","
            Next ku
            QueryOL &= ")"
            QueryOL = QueryOL.Replace(",)", ") VALUES (@NomeLocale,")
            Dim carat As String = "'"

            ' The online connection is closed before the row loop, and each insert reopens it.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            Dim cmd3 As OleDbCommand = New OleDbCommand(statoDBSt, objConnection)
            Dim rdr3 As OleDbDataReader = cmd3.ExecuteReader()

            Dim Quer3 As String = ""
            ' Read's result is not checked, so the loop relies on the local table holding at least
            ' the counted number of rows when it is read again.
            For X As Integer = 0 To Ris - 1 Step 1
                ProgressBar12.Value = X + 1
                rdr3.Read()
                ' Column 1 of IDLENTESX keeps the value of the local row's first column. Column 2
                ' gets the online ID after the insert.
                IDLENTESX(X, 1) = rdr3(0)
                Quer3 = ""
                ' The list is created fresh for each row, so the @v numbering restarts at @v0 for
                ' each insert.
                Dim valori As New System.Collections.Generic.List(Of Object)
                For U = 0 To numerocampi - 1 Step 1
                    ' Types are mapped String to Text, Int32 to Int and DateTime to Date. Any
                    ' other type, such as Double, leaves carat as the previous column set it,
                    ' starting from a quote.
                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        carat = "'"
                    End If

                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        carat = "'"
                    End If

                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        carat = ""
                    End If

                    ' Prima records the text length before this column, so a column that appended
                    ' nothing can be caught below.
                    Dim Prima As Integer = Quer3.Length
                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        If IsDBNull(rdr3(U)) Then
                            Quer3 = Quer3 & "Null,"
                        Else
                            Dim datavera As DateTime = rdr3(U)
                            ' Dates go in as literals with the time dropped and no zero padding, so 5
                            ' March 2024 becomes '2024-3-5 00:00:00'. An empty date goes in as Null.
                            Quer3 = Quer3 & carat & datavera.Year & "-" & datavera.Month & "-" & datavera.Day & " 00:00:00" & carat & ","
                        End If
                    Else
                        ' The local ID column fills two online columns: its value as a parameter,
                        ' then a literal Null. Local columns ID, Nome and a date of 5 March 2024
                        ' give (@NomeLocale,@v0,Null,@v1,'2024-3-5 00:00:00').
                        If nomecolonna(U) = "ID" Then
                            Quer3 = Quer3 & AggiungiValore(valori, rdr3(U)) & ",Null,"
                        Else
                            If nomecolonna(U) = "IDCliente" Or nomecolonna(U) = "IDCLIENTE" Or nomecolonna(U) = "Cliente" Then
                                ' IDCliente pairs each local customer ID (index 1) with its online
                                ' ID (index 2). With no match the value is Null.
                                For K = 0 To NUMEROCLI - 1 Step 1
                                    ' The match compares ToString forms. The online ID is written
                                    ' into the SQL text, not passed as a parameter, with embedded
                                    ' quotes doubled. It is quoted only while carat holds a quote.
                                    If IDCliente(K, 1).ToString = rdr3(U).ToString Then
                                        Quer3 = Quer3 & carat & IDCliente(K, 2).ToString.Replace("'", "''") & carat & ","
                                        Exit For
                                    End If
                                Next K
                            Else
                                If nomecolonna(U) = "Occhiale" Then
                                    For K = 0 To NUMEROOCCHILI - 1 Step 1
                                        If IDOcchiali(K, 1).ToString = rdr3(U).ToString Then
                                            Quer3 = Quer3 & carat & IDOcchiali(K, 2).ToString.Replace("'", "''") & carat & ","
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' When carat is empty (Int, or an unmapped type after an Int),
                                    ' the raw value is passed, so a DBNull reaches the database as
                                    ' null. Otherwise the value's ToString text is passed, and a
                                    ' DBNull becomes an empty string.
                                    Quer3 = Quer3 & AggiungiValore(valori, If(carat = "", rdr3(U), rdr3(U).ToString)) & ","
                                End If
                            End If
                        End If
                    End If
                    ' An unmatched customer or glasses lookup becomes Null here, which keeps one
                    ' value per column.
                    If Quer3.Length = Prima Then Quer3 = Quer3 & "Null,"
                Next U
                ' Appending ")" and then replacing ",)" removes the comma left after the last
                ' value.
                Quer3 = Quer3 & ")"
                Quer3 = Quer3.Replace(",)", ")")

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                Dim queryDef As String = QueryOL & Quer3
                Dim inserita As Boolean = False
                Try
                    Dim cmdIns As MySqlCommand = New MySqlCommand(queryDef, objConnection2)
                    ' Parameters are added in the order AggiungiValore numbered them, so @vN binds
                    ' to the Nth value collected for this row.
                    cmdIns.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For i = 0 To valori.Count - 1 Step 1
                        cmdIns.Parameters.AddWithValue("@v" & i, valori(i))
                    Next i
                    ' Any exception from the insert is swallowed and leaves inserita False. The
                    ' loop then moves on to the next row, and this row's online ID is recorded as
                    ' 0.
                    Dim Ris234 As MySqlDataAdapter = cmdIns.ExecuteScalar
                    inserita = True
                Catch eccez As Exception
                End Try

                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                ' The online ID is taken as the highest ID for this shop. It matches the row just
                ' inserted only if no other insert for the same NomeLocale came in between; a row
                ' whose insert failed gets no online ID (0).
                Dim statoDB6 As String = "Select MAX(ID) From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale"
                Dim cmd6 As MySqlCommand = New MySqlCommand(statoDB6, objConnection2)
                cmd6.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                ' At least one row exists once the insert succeeded, so MAX(ID) is read only as a
                ' value when inserita is True.
                Dim rdr6 As MySqlDataReader = cmd6.ExecuteReader()
                rdr6.Read()
                If inserita Then
                    IDLENTESX(X, 2) = rdr6(0)
                Else
                    IDLENTESX(X, 2) = 0
                End If
                rdr6.Close()

                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
            Next X
            ' The local reader stays open across all inserts and is closed only after the last
            ' row.
            rdr3.Close()
        End If
        ' Both connections end closed, whatever the row count was.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Performs the same copy as sincronizzaLentiSXOnLine and drives ProgressBar13. It records no
    ''' local IDs and reads back no online IDs, so nothing about the inserted rows is kept
    ''' afterwards.
    ''' </summary>
    Private Sub sincronizzaDettMontOnLine(ByVal NomeTabella As String)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' A count of zero skips all online work.
        Dim statoDB As String = "SELECT Count(*) FROM " & NomeTabella
        Dim cmd2 As OleDbCommand = New OleDbCommand(statoDB, objConnection)
        Dim rdr2 As OleDbDataReader = cmd2.ExecuteReader()
        rdr2.Read()
        Dim Ris As Integer = rdr2.Item(0)
        rdr2.Close()

        If Ris > 0 Then
            ProgressBar13.Maximum = Ris
            Dim Conta As Integer = 0
            Dim Query As String = ""
            Dim Contatore As Integer = 0
            Dim Contacampi As Integer = 0
            Dim t As DataTable = New DataTable
            Dim t2 As DataTable = New DataTable
            Dim lunghezzacampi As Integer = 0
            Dim numerocampi As Integer = 0
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' As above, only the online column names and their order are taken from this read.
            Dim cmd As MySqlCommand = New MySqlCommand("Select * From " & NomeTabella & "OL" & IDRete, objConnection2)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()

            t.Load(reader)
            For Each col As DataColumn In t.Columns
                lunghezzacampi = lunghezzacampi + 1
            Next
            Dim nometabella2(lunghezzacampi) As String
            Dim tipocolonna2(lunghezzacampi) As String
            t.Load(reader)

            For Each col As DataColumn In t.Columns
                nometabella2(Contacampi) = col.ColumnName
                tipocolonna2(Contacampi) = col.DataType.Name
                Contacampi = Contacampi + 1
            Next


            ' The local column types read here decide, per column, between a date literal, an ID
            ' lookup and a parameter.
            Dim statoDBSt As String = "SELECT * FROM " & NomeTabella
            Dim cmd2St As OleDbCommand = New OleDbCommand(statoDBSt, objConnection)
            Dim rdr2St As OleDbDataReader = cmd2St.ExecuteReader()
            t2.Load(rdr2St)
            For Each col As DataColumn In t2.Columns
                numerocampi = numerocampi + 1
            Next
            Dim nomecolonna(numerocampi) As String
            Dim tipocolonna(numerocampi) As String
            t2.Load(rdr2St)

            For Each col As DataColumn In t2.Columns
                nomecolonna(Contatore) = col.ColumnName
                tipocolonna(Contatore) = col.DataType.Name
                Contatore = Contatore + 1
            Next

            ' The first online column again receives @NomeLocale, so the values must fill the
            ' remaining online columns in order.
            Dim QueryOL As Object = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For ku = 0 To (lunghezzacampi - 1) Step 1
                QueryOL &= nometabella2(ku) & ","
            Next ku
            QueryOL &= ")"
            QueryOL = QueryOL.Replace(",)", ") VALUES (@NomeLocale,")
            Dim carat As String = "'"

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            Dim cmd3 As OleDbCommand = New OleDbCommand(statoDBSt, objConnection)
            Dim rdr3 As OleDbDataReader = cmd3.ExecuteReader()

            Dim Quer3 As String = ""
            ' Each counted local row becomes one INSERT, and the loop reads exactly that many
            ' rows.
            For X As Integer = 0 To Ris - 1 Step 1
                ProgressBar13.Value = X + 1
                rdr3.Read()
                Quer3 = ""
                Dim valori As New System.Collections.Generic.List(Of Object)
                For U = 0 To numerocampi - 1 Step 1
                    ' Types other than Text, Date and Int keep the carat left by the previous
                    ' column.
                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        carat = "'"
                    End If

                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        carat = "'"
                    End If

                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        carat = ""
                    End If

                    Dim Prima As Integer = Quer3.Length
                    If tipocolonna(U).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        If IsDBNull(rdr3(U)) Then
                            Quer3 = Quer3 & "Null,"
                        Else
                            Dim datavera As DateTime = rdr3(U)
                            ' The time of day is dropped and no zero padding is applied, so 9
                            ' December 2023 becomes '2023-12-9 00:00:00'.
                            Quer3 = Quer3 & carat & datavera.Year & "-" & datavera.Month & "-" & datavera.Day & " 00:00:00" & carat & ","
                        End If
                    Else
                        ' ID again fills two online columns: a parameter followed by a literal
                        ' Null.
                        If nomecolonna(U) = "ID" Then
                            Quer3 = Quer3 & AggiungiValore(valori, rdr3(U)) & ",Null,"
                        Else
                            ' With no matching customer or glasses the value is Null.
                            If nomecolonna(U) = "IDCliente" Or nomecolonna(U) = "IDCLIENTE" Or nomecolonna(U) = "Cliente" Then
                                For K = 0 To NUMEROCLI - 1 Step 1
                                    If IDCliente(K, 1).ToString = rdr3(U).ToString Then
                                        Quer3 = Quer3 & carat & IDCliente(K, 2).ToString.Replace("'", "''") & carat & ","
                                        Exit For
                                    End If
                                Next K
                            Else
                                If nomecolonna(U) = "Occhiale" Then
                                    For K = 0 To NUMEROOCCHILI - 1 Step 1
                                        If IDOcchiali(K, 1).ToString = rdr3(U).ToString Then
                                            Quer3 = Quer3 & carat & IDOcchiali(K, 2).ToString.Replace("'", "''") & carat & ","
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' Raw values are passed for unquoted columns, and text forms
                                    ' for quoted ones.
                                    Quer3 = Quer3 & AggiungiValore(valori, If(carat = "", rdr3(U), rdr3(U).ToString)) & ","
                                End If
                            End If
                        End If
                    End If
                    ' Appending Null here keeps the value count aligned with the online columns
                    ' when a lookup finds no match.
                    If Quer3.Length = Prima Then Quer3 = Quer3 & "Null,"
                Next U
                Quer3 = Quer3 & ")"
                Quer3 = Quer3.Replace(",)", ")")

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                Dim queryDef As String = QueryOL & Quer3
                ' A failed insert is dropped silently, and no record is kept of which rows went
                ' through.
                Try
                    Dim cmdIns As MySqlCommand = New MySqlCommand(queryDef, objConnection2)
                    cmdIns.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For i = 0 To valori.Count - 1 Step 1
                        cmdIns.Parameters.AddWithValue("@v" & i, valori(i))
                    Next i
                    Dim Ris234 As MySqlDataAdapter = cmdIns.ExecuteScalar
                Catch eccez As Exception
                End Try

                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
            Next X
            ' The reader is closed only after every row has been sent.
            rdr3.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    Private Function AggiungiValore(ByVal valori As System.Collections.Generic.List(Of Object), ByVal valore As Object) As String
        valori.Add(valore)
        Return "@v" & (valori.Count - 1)
    End Function


End Class
