' Copies lens records from a local OleDb database into central MySQL tables. Each central table's
' name is the local name followed by "OL" and IDRete, and every copied row is tagged with
' NomeLocale. Both methods first read the column names and types of the central and local tables.
' They then build an INSERT whose column list follows the central schema and whose parameters are
' filled in order from each local row, opening and closing the MySQL connection around every row.
' sincronizzaLentiDXOnLine copies a whole lens table, maps client and glasses references through
' the IDCliente and IDOcchiali arrays, and records each local key with its new central ID in
' IDLENTEDX. SINCRONOsincronizzaDettaglioLenteOnLine copies the detail rows for one local ID and
' points their Lente column at the newest central lens for the shop, so that lens must already
' have been inserted.
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Math
Imports MySql.Data.MySqlClient.MySqlException
Imports System.Data.OleDb

Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the rows of local table NomeTabella whose ID equals IDLoc into the central table.
    ''' Reads go through objConnection (OleDb) and MySQL work through objConnection3. If an insert
    ''' fails, that row is skipped without notice and the remaining rows are still attempted.
    ''' </summary>
    Private Sub SINCRONOsincronizzaDettaglioLenteOnLine(ByVal NomeTabella As String, ByVal IDLoc As Integer)

        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim IDLente As Integer = 0
        ' Only the exact name "DettaglioLenteDX" selects the right-eye lens table. Any other value
        ' of NomeTabella reads the left-eye table.
        If NomeTabella = "DettaglioLenteDX" Then
            ' The highest central ID for this shop is taken as the lens these details belong to,
            ' that is, the lens inserted most recently for NomeLocale.
            Dim strOQuery As Object = "Select MAX(ID) From LentiOcchialiDXOL" & IDRete & " WHERE Nomelocale=@NomeLocale"
            Dim objCmd = New MySqlCommand(strOQuery, objConnection3)
            objCmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim myReaderOL As MySqlDataReader
            myReaderOL = objCmd.ExecuteReader()
            myReaderOL.Read()
            IDLente = myReaderOL.Item(0)
            myReaderOL.Close()
        Else
            Dim strOQuery As Object = "Select MAX(ID) From LentiOcchialiSXOL" & IDRete & " WHERE Nomelocale=@NomeLocale"
            Dim objCmd = New MySqlCommand(strOQuery, objConnection3)
            objCmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim myReaderOL As MySqlDataReader
            myReaderOL = objCmd.ExecuteReader()
            myReaderOL.Read()
            IDLente = myReaderOL.Item(0)
            myReaderOL.Close()
        End If

        ' Each block opens a connection only when it is Closed and closes it only when it is Open,
        ' so each block works whatever state the previous one left.
        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' NUM is the number of local rows with this ID. It bounds the copy loop below, which reads
        ' exactly that many rows from a reader with the same filter. A count of zero skips all
        ' remaining work.
        Dim strQuery As Object = "SELECT Count(*) FROM " & NomeTabella & " WHERE ID=" & IDLoc
        Dim objCmdSelect As New OleDbCommand(strQuery, objConnection)
        Dim myReader As OleDbDataReader
        myReader = objCmdSelect.ExecuteReader()
        myReader.Read()
        Dim NUM As Integer = myReader.Item(0)
        myReader.Close()

        If NUM > 0 Then


            Dim colNameLocale As Object
            Dim colType As Object
            Dim Colonne As String = ""

            Dim myColumn As DataColumn
            Dim tmpTb As DataTable
            Dim myColumns As DataColumnCollection
            Dim i, e As Integer
            Dim nomi() As String
            Dim nomiLocale() As String
            Dim Tipi() As String
            Dim TipiLocale() As String
            Dim TipoDati As String
            Dim COUNT As Integer
            Dim comm As MySqlCommand
            Dim ad As MySqlDataAdapter
            Dim comma As OleDbCommand
            Dim comma2 As MySqlCommand
            Dim MYSQLREC As MySqlDataReader
            Dim SQLREC As OleDbDataReader
            Dim countcolone, ArrayCount As Integer
            Dim dataTypeName As String
            Dim ARRAYINSERISCI As Object
            Dim INSERISCI As String
            Dim Tb_locale As String
            Dim tableCliente As DataTable
            Dim tableCentrale As DataTable
            Dim EsistenteTABELLA As String
            Dim myColumn2 As DataColumn
            Dim myColumn3 As DataColumn
            Dim myColumn4 As DataColumn
            Dim ArrayINNEW As Integer
            Dim Count2 As Integer
            Dim ArrayInseriscinew As String
            Dim i2 As Integer
            Dim txtTime As String
            Dim STRINSERISCI As String
            Dim dtTmp As DateTime


            Dim cmd_SIN As MySqlCommand
            Dim da_SIN As MySqlDataAdapter


            countcolone = 0
            ArrayCount = 0
            i2 = 0
            Count2 = 0
            ArrayINNEW = 0

            tableCentrale = New DataTable
            tableCliente = New DataTable

            If objConnection3.State = ConnectionState.Closed Then
                objConnection3.Open()
            End If
            ' The whole central table is loaded only to learn its column names and types; its rows
            ' are never used.
            strQuery = "Select * From " & NomeTabella & "OL" & IDRete
            Dim objCmd2 As New MySqlCommand(strQuery, objConnection3)
            Dim ms As MySqlDataReader
            ms = objCmd2.ExecuteReader()
            tableCentrale.Load(ms)

            For Each myColumn In tableCentrale.Columns
                countcolone = countcolone + 1

            Next

            ' With countcolone as the upper bound, each array gets countcolone+1 slots, and only
            ' indexes 0 to countcolone-1 are filled.
            ReDim nomi(countcolone)
            ReDim Tipi(countcolone)
            tableCentrale.Load(ms)
            For Each myColumn2 In tableCentrale.Columns

                nomi(ArrayCount) = myColumn2.ColumnName
                Tipi(ArrayCount) = myColumn2.DataType.Name
                ArrayCount = ArrayCount + 1
            Next

            strQuery = "SELECT * FROM " & NomeTabella
            Dim objCmdSelect2 As New OleDbCommand(strQuery, objConnection)
            Dim SQLrec2 As OleDbDataReader = objCmdSelect2.ExecuteReader()
            tableCliente.Load(SQLrec2)

            For Each myColumn3 In tableCliente.Columns
                Count2 = Count2 + 1
            Next
            ReDim nomiLocale(Count2)
            ReDim TipiLocale(Count2)
            tableCliente.Load(SQLrec2)
            For Each myColumn4 In tableCliente.Columns
                nomiLocale(ArrayINNEW) = myColumn4.ColumnName
                TipiLocale(ArrayINNEW) = myColumn4.DataType.Name
                ArrayINNEW = ArrayINNEW + 1

            Next


            ' The column list follows the central table's column order. Replacing the final ",)"
            ' with ") VALUES (@NomeLocale," makes the first central column receive NomeLocale, and
            ' the remaining columns are matched by position to the values added per local column.
            ' Example: central columns A, B, C give "INSERT INTO T (A,B,C) VALUES (@NomeLocale,".
            ARRAYINSERISCI = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For e = 0 To countcolone - 1

                ARRAYINSERISCI &= nomi(e) & ","

            Next
            ARRAYINSERISCI &= ")"
            ARRAYINSERISCI = ARRAYINSERISCI.Replace(",)", ") VALUES (@NomeLocale,")
            txtTime = "'"

            If objConnection3.State = ConnectionState.Open Then
                objConnection3.Close()
            End If


            STRINSERISCI = ""


            strQuery = "SELECT * FROM " & NomeTabella & " WHERE ID=" & IDLoc
            Dim objCmdSelect3 As New OleDbCommand(strQuery, objConnection)
            Dim rd3 As OleDbDataReader = objCmdSelect3.ExecuteReader()

            ' The reader is filtered on the same ID as the count, so NUM reads line up with its
            ' rows.
            For h As Integer = 0 To NUM - 1

                rd3.Read()

                STRINSERISCI = ""
                Dim valori As New System.Collections.Generic.List(Of Object)
                ' One value is added per local column, in local column order. The central table
                ' must have exactly this many columns, plus one for NomeLocale and one for the
                ' extra Null after ID; otherwise the insert fails and the failure is discarded.
                For a As Integer = 0 To Count2 - 1

                    ' txtTime decides how a plain column is sent: "'" sends its ToString text and
                    ' "" sends the raw value. After the type-name mapping, String and DateTime
                    ' count as text and Int32 counts as raw. Any other type, such as Double, keeps
                    ' whatever txtTime an earlier column set; before any column has set it, the
                    ' value is "'".
                    If Replace(Replace(Replace(TipiLocale(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Text" Then
                        txtTime = "'"
                    End If
                    If Replace(Replace(Replace(TipiLocale(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Date" Then
                        txtTime = "'"
                    End If
                    If Replace(Replace(Replace(TipiLocale(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Int" Then
                        txtTime = ""
                    End If

                    ' Only the date part is stored; the time of day is dropped. A DBNull here
                    ' is passed on as NULL.
                    If Replace(Replace(Replace(TipiLocale(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Date" Then
                        STRINSERISCI += "@p" & valori.Count & ","
                        If IsDBNull(rd3(a)) Then
                            valori.Add(DBNull.Value)
                        Else
                            dtTmp = rd3(a)
                            valori.Add(dtTmp.Date)
                        End If
                    ElseIf nomiLocale(a) = "ID" Then
                        ' The local ID is followed by a literal Null for the next central column.
                        ' Example: local columns ID, Lente, X produce "@p0,Null,@p1,@p2,".
                        ' Together with @NomeLocale, that gives five values for five central
                        ' columns.
                        STRINSERISCI &= "@p" & valori.Count & ",Null,"
                        valori.Add(rd3(a))
                    ElseIf nomiLocale(a) = "Lente" Then
                        STRINSERISCI += "@p" & valori.Count & ","
                        ' The local Lente value is not copied; the central lens ID found at the
                        ' start is sent in its place.
                        valori.Add(IDLente)
                    Else
                        STRINSERISCI += "@p" & valori.Count & ","
                        ' Text-sent values go through ToString, so a DBNull becomes an empty
                        ' string instead of NULL.
                        If txtTime = "" Then
                            valori.Add(rd3(a))
                        Else
                            valori.Add(rd3(a).ToString)
                        End If
                    End If


                Next
                STRINSERISCI += ")"

                ' The trailing comma is removed, so "@p0,Null,@p1,)" becomes "@p0,Null,@p1)".
                STRINSERISCI = STRINSERISCI.Replace(",)", ")")

                ' The MySQL connection is reopened for each row and closed again after the insert.
                If objConnection3.State = ConnectionState.Closed Then
                    objConnection3.Open()
                End If

                Dim strINSERT As String = ARRAYINSERISCI & STRINSERISCI
                Try

                    Dim cmd As New MySqlCommand(strINSERT, objConnection3)
                    ' Each placeholder was named with valori.Count at the moment its value was
                    ' appended, so @pN always pairs with valori(N).
                    cmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For p As Integer = 0 To valori.Count - 1
                        cmd.Parameters.AddWithValue("@p" & p, valori(p))
                    Next
                    ' ExecuteScalar runs the INSERT. Any exception, such as a column-count
                    ' mismatch, ends in the empty Catch, and the loop continues with the next row.
                    Dim da As MySqlDataAdapter = cmd.ExecuteScalar

                Catch ex As Exception

                End Try


                If objConnection3.State = ConnectionState.Open Then
                    objConnection3.Close()
                End If

            Next
            rd3.Close()

        End If

        ' This covers the case where NUM was zero and the earlier close was skipped.
        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If


    End Sub

    ''' <summary>
    ''' Copies every row of local lens table NomeTabella into its central table while advancing
    ''' ProgressBar11. For each row h it stores the local first column in IDLENTEDX(h,1) and the new
    ''' central ID in IDLENTEDX(h,2), so IDLENTEDX needs room for NUM rows. Reads go through
    ''' objConnection (OleDb) and MySQL work through objConnection2.
    ''' </summary>
    Private Sub sincronizzaLentiDXOnLine(ByVal NomeTabella As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' This count covers the whole table. It sets both the progress bar maximum and the number
        ' of rows the copy loop reads.
        Dim strQuery As String = "SELECT Count(*) FROM " & NomeTabella
        Dim objCmdSelect As New OleDbCommand(strQuery, objConnection)
        Dim myReader As OleDbDataReader
        myReader = objCmdSelect.ExecuteReader()
        myReader.Read()
        Dim NUM As Integer = myReader.Item(0)
        myReader.Close()

        If NUM > 0 Then

            ProgressBar11.Maximum = NUM

            Dim colNameLocale As Object
            Dim colType As Object
            Dim Colonne As String = ""

            Dim myColumn As DataColumn
            Dim tmpTb As DataTable
            Dim myColumns As DataColumnCollection
            Dim i, e As Integer
            Dim nomi() As String
            Dim nomiLocale() As String
            Dim Tipi() As String
            Dim TipiLocale() As String
            Dim TipoDati As String
            Dim COUNT As Integer
            Dim comm As MySqlCommand
            Dim ad As MySqlDataAdapter
            Dim comma As OleDbCommand
            Dim comma2 As MySqlCommand
            Dim MYSQLREC As MySqlDataReader
            Dim SQLREC As OleDbDataReader
            Dim countcolone, ArrayCount As Integer
            Dim dataTypeName As String
            Dim ARRAYINSERISCI As Object
            Dim INSERISCI As String
            Dim Tb_locale As String
            Dim tableCliente As DataTable
            Dim tableCentrale As DataTable
            Dim EsistenteTABELLA As String
            Dim myColumn2 As DataColumn
            Dim myColumn3 As DataColumn
            Dim myColumn4 As DataColumn
            Dim ArrayINNEW As Integer
            Dim Count2 As Integer
            Dim ArrayInseriscinew As String
            Dim i2 As Integer
            Dim txtTime As String
            Dim STRINSERISCI As String
            Dim dtTmp As DateTime


            Dim cmd_SIN As MySqlCommand
            Dim da_SIN As MySqlDataAdapter


            countcolone = 0
            ArrayCount = 0
            i2 = 0
            Count2 = 0
            ArrayINNEW = 0

            tableCentrale = New DataTable
            tableCliente = New DataTable

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' The whole central table is loaded only to learn its column names and types.
            strQuery = "Select * From " & NomeTabella & "OL" & IDRete
            Dim objCmd2 As New MySqlCommand(strQuery, objConnection2)
            Dim ms As MySqlDataReader
            ms = objCmd2.ExecuteReader()
            tableCentrale.Load(ms)

            For Each myColumn In tableCentrale.Columns
                countcolone = countcolone + 1

            Next

            ' With countcolone as the upper bound, each array has one spare slot beyond the filled
            ' indexes 0 to countcolone-1.
            Dim nomiCentrale(countcolone) As String
            Dim tipiCentrale(countcolone) As String
            tableCentrale.Load(ms)
            For Each myColumn2 In tableCentrale.Columns

                nomiCentrale(ArrayCount) = myColumn2.ColumnName
                tipiCentrale(ArrayCount) = myColumn2.DataType.Name
                ArrayCount = ArrayCount + 1
            Next

            strQuery = "SELECT * FROM " & NomeTabella
            Dim objCmdSelect2 As New OleDbCommand(strQuery, objConnection)
            Dim SQLrec2 As OleDbDataReader = objCmdSelect2.ExecuteReader()
            tableCliente.Load(SQLrec2)

            For Each myColumn3 In tableCliente.Columns
                Count2 = Count2 + 1
            Next
            Dim nomi2(Count2) As String


            Dim tipi2(Count2) As String
            tableCliente.Load(SQLrec2)
            For Each myColumn4 In tableCliente.Columns
                nomi2(ArrayINNEW) = myColumn4.ColumnName
                tipi2(ArrayINNEW) = myColumn4.DataType.Name
                ArrayINNEW = ArrayINNEW + 1

            Next


            Dim strINSERT As String
            ' This builds the same statement head as the detail method: central columns in order,
            ' with NomeLocale bound to the first one.
            ARRAYINSERISCI = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("
            For e = 0 To countcolone - 1

                ARRAYINSERISCI &= nomiCentrale(e) & ","

            Next
            ARRAYINSERISCI &= ")"
            ARRAYINSERISCI = ARRAYINSERISCI.Replace(",)", ") VALUES (@NomeLocale,")
            txtTime = "'"

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If


            STRINSERISCI = ""


            strQuery = "SELECT * FROM " & NomeTabella
            Dim objCmdSelect3 As New OleDbCommand(strQuery, objConnection)
            Dim rd3 As OleDbDataReader = objCmdSelect3.ExecuteReader()

            For h As Integer = 0 To NUM - 1
                ' ProgressBar11.Value runs from 1 to NUM, which matches the Maximum set above.
                ProgressBar11.Value = h + 1
                rd3.Read()
                ' The row's first local column becomes its local key, and the central ID found
                ' after the insert is paired with it in column 2.
                IDLENTEDX(h, 1) = rd3(0)
                STRINSERISCI = ""
                Dim valori As New System.Collections.Generic.List(Of Object)
                For a As Integer = 0 To Count2 - 1

                    If Replace(Replace(Replace(tipi2(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Text" Then
                        txtTime = "'"
                    End If
                    If Replace(Replace(Replace(tipi2(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Date" Then
                        txtTime = "'"
                    End If
                    If Replace(Replace(Replace(tipi2(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Int" Then
                        txtTime = ""
                    End If

                    ' Dates lose their time of day, and a DBNull is sent as NULL, as in the detail
                    ' method.
                    If Replace(Replace(Replace(tipi2(a), "String", "Text"), "Int32", "Int"), "DateTime", "Date") = "Date" Then
                        STRINSERISCI += "@p" & valori.Count & ","
                        If IsDBNull(rd3(a)) Then
                            valori.Add(DBNull.Value)
                        Else
                            dtTmp = rd3(a)
                            valori.Add(dtTmp.Date)
                        End If
                    ElseIf nomi2(a) = "ID" Then
                        ' The local ID is followed by a literal Null for the next central column,
                        ' so the central table needs one more column than the local table, besides
                        ' NomeLocale.
                        STRINSERISCI &= "@p" & valori.Count & ",Null,"
                        valori.Add(rd3(a))
                    ElseIf nomi2(a) = "IDCliente" Or nomi2(a) = "IDCLIENTE" Or nomi2(a) = "Cliente" Then
                        STRINSERISCI += "@p" & valori.Count & ","
                        valori.Add(DBNull.Value)
                        For c As Integer = 0 To NUMEROCLI - 1

                            If IDCliente(c, 1).ToString = rd3(a).ToString Then
                                valori(valori.Count - 1) = IDCliente(c, 2)
                                Exit For

                            End If
                        Next
                    ElseIf nomi2(a) = "Occhiale" Then
                        ' Glasses references are mapped the same way, through IDOcchiali for the
                        ' first NUMEROOCCHILI entries. An unmatched value is sent as NULL.
                        STRINSERISCI += "@p" & valori.Count & ","
                        valori.Add(DBNull.Value)
                        For c As Integer = 0 To NUMEROOCCHILI - 1

                            If IDOcchiali(c, 1).ToString = rd3(a).ToString Then
                                valori(valori.Count - 1) = IDOcchiali(c, 2)
                                Exit For

                            End If
                        Next
                    Else
                        STRINSERISCI += "@p" & valori.Count & ","
                        ' Non-mapped columns follow the txtTime rule: raw for Int32, ToString text
                        ' otherwise, and an earlier column's setting for other types.
                        If txtTime = "" Then
                            valori.Add(rd3(a))
                        Else
                            valori.Add(rd3(a).ToString)
                        End If
                    End If

                Next
                STRINSERISCI += ")"
                ' The closing parenthesis is appended, and then the trailing comma before it is
                ' removed.
                STRINSERISCI = STRINSERISCI.Replace(",)", ")")

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                strINSERT = ARRAYINSERISCI & STRINSERISCI
                ' inserita becomes True only if ExecuteScalar returns without throwing. The ID
                ' read-back below depends on this flag.
                Dim inserita As Boolean = False
                Try

                    Dim cmd As New MySqlCommand(strINSERT, objConnection2)
                    cmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    For p As Integer = 0 To valori.Count - 1
                        cmd.Parameters.AddWithValue("@p" & p, valori(p))
                    Next
                    ' Any exception from the insert ends in the empty Catch, leaving inserita
                    ' False for this row.
                    Dim da As MySqlDataAdapter = cmd.ExecuteScalar
                    inserita = True

                Catch ex As Exception

                End Try
                ' The connection is closed and reopened straight away, so the MAX(ID) query below
                ' runs on a fresh open.
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                ' The new central ID is read back as the shop's highest ID. This holds only while
                ' no other insert for the same NomeLocale happens in between. If this row's insert
                ' was discarded, no central ID is recorded for it.
                strQuery = "Select MAX(ID) From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale"
                objCmd2 = New MySqlCommand(strQuery, objConnection2)
                objCmd2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                Dim myReader2 As MySqlDataReader
                myReader2 = objCmd2.ExecuteReader()
                myReader2.Read()
                If inserita Then
                    IDLENTEDX(h, 2) = myReader2.Item(0)
                Else
                    IDLENTEDX(h, 2) = Nothing
                End If
                myReader2.Close()

                ' This closes the per-row MySQL connection; the next row reopens it.
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

            Next
            rd3.Close()

        End If

        ' The OleDb connection stays open through the whole row loop and is closed only here.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If


    End Sub


End Class
