' Stand-in for the Jet/ACE OLE DB provider (System.Data.OleDb), over SQLite through Mono.Data.Sqlite.
' This part turns the Jet SQL the program sends into SQLite SQL: [names] and `names`, ? and @name
' parameters (bound by position), #date# literals, "strings", DELETE * FROM, Len(), Jet DDL types,
' ALTER TABLE ... ADD / ALTER COLUMN. Values headed for a column are converted to what the column
' holds: dates as 'yyyy-MM-dd HH:mm:ss' text (sortable), numbers written by the culture as numbers.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum TipoJet
        Nessuno
        Intero
        Corto
        [Byte]
        Doppio
        Singolo
        Valuta
        Data
        SiNo
        Testo
        Binario
    End Enum

    Friend Enum Genere
        Parola
        Nome
        Stringa
        DataJet
        Parametro
        Numero
        Simbolo
    End Enum

    Friend Class Gettone
        Public Genere As Genere
        Public Testo As String
        Public Tipo As TipoJet = TipoJet.Nessuno

        Public Sub New(ByVal g As Genere, ByVal t As String)
            Genere = g
            Testo = t
        End Sub

        Public Function Uguale(ByVal parola As String) As Boolean
            Return (Genere = Genere.Parola OrElse Genere = Genere.Simbolo) AndAlso String.Equals(Testo, parola, StringComparison.OrdinalIgnoreCase)
        End Function

        Public ReadOnly Property ENome() As Boolean
            Get
                Return Genere = Genere.Parola OrElse Genere = Genere.Nome
            End Get
        End Property
    End Class

    ''' <summary>One SQLite statement, or (Ricostruzione set) a column type change done by rebuilding the table.</summary>
    Friend Class Istruzione
        Public Testo As String
        Public TipiParametri As New List(Of TipoJet)
        Public Tabella As String
        Public Ricostruzione As List(Of Gettone)
    End Class

    Partial Public Class OleDbConnection

        ''' <summary>
        ''' Jet keeps a date as a Double day count that carries its time. Here dates are text to the
        ''' whole second, so any milliseconds are dropped on write.
        ''' </summary>
        Private Const FormatoData As String = "yyyy-MM-dd HH:mm:ss"
        ' Column types by file and table, shared by the connections; any DDL empties it.
        Private Shared ReadOnly mColonne As New Dictionary(Of String, List(Of KeyValuePair(Of String, TipoJet)))(StringComparer.OrdinalIgnoreCase)

        Friend Shared Function Scomponi(ByVal sql As String) As List(Of Gettone)
            Dim g As New List(Of Gettone)
            Dim i As Integer = 0
            Dim n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim s As New StringBuilder
                    i += 1
                    While i < n
                        If sql(i) = c Then
                            If i + 1 < n AndAlso sql(i + 1) = c Then
                                s.Append(c)
                                i += 2
                            Else
                                Exit While
                            End If
                        Else
                            s.Append(sql(i))
                            i += 1
                        End If
                    End While
                    i += 1
                    g.Add(New Gettone(Genere.Stringa, s.ToString))
                ElseIf c = "["c OrElse c = "`"c OrElse c = "#"c Then
                    Dim fine As Char = If(c = "["c, "]"c, c)
                    Dim j As Integer = sql.IndexOf(fine, i + 1)
                    If j < 0 Then j = n
                    g.Add(New Gettone(If(c = "#"c, Genere.DataJet, Genere.Nome), sql.Substring(i + 1, j - i - 1)))
                    i = j + 1
                ElseIf c = "?"c Then
                    g.Add(New Gettone(Genere.Parametro, "?"))
                    i += 1
                ElseIf c = "@"c AndAlso i + 1 < n AndAlso (Char.IsLetter(sql(i + 1)) OrElse sql(i + 1) = "_"c) Then
                    i += 1
                    While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                        i += 1
                    End While
                    g.Add(New Gettone(Genere.Parametro, "?"))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                        j += 1
                    End While
                    If j < n AndAlso (Char.IsLetter(sql(j)) OrElse sql(j) = "_"c) Then
                        ' A name may begin with digits (00V_OD): Jet reads it as one name.
                        While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                            j += 1
                        End While
                        g.Add(New Gettone(Genere.Nome, sql.Substring(i, j - i)))
                    Else
                        g.Add(New Gettone(Genere.Numero, sql.Substring(i, j - i)))
                    End If
                    i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c)
                        j += 1
                    End While
                    g.Add(New Gettone(Genere.Parola, sql.Substring(i, j - i)))
                    i = j
                Else
                    Dim due As String = If(i + 1 < n, sql.Substring(i, 2), "")
                    If due = "<=" OrElse due = ">=" OrElse due = "<>" OrElse due = "!=" Then
                        g.Add(New Gettone(Genere.Simbolo, due))
                        i += 2
                    Else
                        g.Add(New Gettone(Genere.Simbolo, c.ToString))
                        i += 1
                    End If
                End If
            End While
            Return g
        End Function

        ''' <summary>SQLite folds only ASCII letters in names: the others are written in lower case, so Città and CITTÀ meet.</summary>
        Private Shared Function Normalizza(ByVal nome As String) As String
            Dim s As New StringBuilder(nome.Length)
            For Each c As Char In nome
                s.Append(If(AscW(c) > 127, Char.ToLowerInvariant(c), c))
            Next
            Return s.ToString
        End Function

        Friend Shared Function TestoData(ByVal d As Date) As String
            Return d.ToString(FormatoData, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Jet reads #a/b/yyyy# month first when it can, else day first.</summary>
        Private Shared Function DataJet(ByVal testo As String) As Date
            Dim d As Date
            Dim stile As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces
            Dim meseGiorno() As String = {"M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy H:m", "M/d/yy", "yyyy-M-d", "yyyy-M-d H:m:s", "M/d/yyyy h:m:s tt"}
            Dim giornoMese() As String = {"d/M/yyyy", "d/M/yyyy H:m:s", "d/M/yyyy H:m", "d/M/yy", "d.M.yyyy", "d.M.yyyy H:m:s"}
            If Date.TryParseExact(testo, meseGiorno, CultureInfo.InvariantCulture, stile, d) Then Return d
            If Date.TryParseExact(testo, giornoMese, CultureInfo.InvariantCulture, stile, d) Then Return d
            Return Date.Parse(testo, CultureInfo.CurrentCulture)
        End Function

        Friend Shared Function TipoDaDichiarato(ByVal dichiarato As String) As TipoJet
            If String.IsNullOrEmpty(dichiarato) Then Return TipoJet.Nessuno
            Dim parola As String = dichiarato.Split("("c)(0).Trim.Split(" "c)(0).ToUpperInvariant
            Select Case parola
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "INTEGER4" : Return TipoJet.Intero
                Case "SMALLINT", "SHORT", "INTEGER2" : Return TipoJet.Corto
                Case "TINYINT", "BYTE", "INTEGER1" : Return TipoJet.Byte
                Case "DOUBLE", "FLOAT", "FLOAT8", "NUMBER" : Return TipoJet.Doppio
                Case "REAL", "SINGLE", "FLOAT4" : Return TipoJet.Singolo
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC" : Return TipoJet.Valuta
                Case "DATE", "DATETIME", "TIME", "TIMESTAMP" : Return TipoJet.Data
                Case "BIT", "YESNO", "LOGICAL", "BOOLEAN" : Return TipoJet.SiNo
                Case "TEXT", "MEMO", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "LONGTEXT", "LONGCHAR", "NOTE" : Return TipoJet.Testo
                Case "BLOB", "LONGBINARY", "OLEOBJECT", "BINARY", "VARBINARY", "IMAGE" : Return TipoJet.Binario
            End Select
            Return TipoJet.Nessuno
        End Function

        ''' <summary>What a value becomes in SQLite when it goes into a column of the given type (Jet converts on write).</summary>
        Friend Shared Function ConvertiValore(ByVal v As Object, ByVal tipo As TipoJet) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is Char Then v = v.ToString
            Select Case tipo
                Case TipoJet.Data
                    If TypeOf v Is Date Then Return TestoData(CDate(v))
                    Dim d As Date
                    If TypeOf v Is String AndAlso Date.TryParse(CStr(v), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return TestoData(d)
                    ' Text the culture can't read as a date (12/14/2026 in Italy) is read as Jet reads a date, month first.
                    If TypeOf v Is String AndAlso Date.TryParseExact(CStr(v), {"M/d/yyyy", "M/d/yyyy H:m:s"}, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return TestoData(d)
                    If TypeOf v Is Double Then Return TestoData(Date.FromOADate(CDbl(v)))
                Case TipoJet.Intero, TipoJet.Corto, TipoJet.Byte, TipoJet.Doppio, TipoJet.Singolo, TipoJet.Valuta
                    Dim x As Double
                    If TypeOf v Is String AndAlso Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture, x) Then v = x
                    If TypeOf v Is Boolean Then v = CInt(v)
                    If tipo = TipoJet.Intero OrElse tipo = TipoJet.Corto OrElse tipo = TipoJet.Byte Then
                        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return CLng(v)
                    End If
                Case TipoJet.SiNo
                    If TypeOf v Is Boolean OrElse TypeOf v Is String Then Return CInt(CBool(v))
                Case TipoJet.Testo
                    If TypeOf v Is Date OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return CStr(v)
            End Select
            If TypeOf v Is Date Then Return TestoData(CDate(v))
            ' A Decimal is stored as Double, while Jet's CURRENCY keeps exactly four decimal
            ' places, so currency values summed in SQL here can pick up binary rounding (0.1 + 0.2
            ' gives 0.30000000000000004).
            If TypeOf v Is Decimal Then Return CDbl(v)
            If TypeOf v Is Boolean Then Return CInt(v)
            Return v
        End Function

        ''' <summary>What a value read from SQLite is in Jet, by the type declared for its column.</summary>
        Friend Shared Function ConvertiLettura(ByVal v As Object, ByVal tipo As TipoJet) As Object
            If TypeOf v Is DBNull Then Return v
            Try
                Select Case tipo
                    Case TipoJet.Intero : Return CInt(v)
                    Case TipoJet.Corto : Return CShort(v)
                    Case TipoJet.Byte : Return CByte(v)
                    Case TipoJet.Doppio : Return CDbl(v)
                    Case TipoJet.Singolo : Return CSng(v)
                    Case TipoJet.Valuta : Return CDec(v)
                    Case TipoJet.SiNo : Return CBool(v)
                    Case TipoJet.Testo : Return CStr(v)
                    Case TipoJet.Data
                        If TypeOf v Is String Then Return LeggiData(CStr(v))
                    Case TipoJet.Nessuno
                        If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                        Dim d As Date
                        If TypeOf v Is String AndAlso CStr(v).Length = FormatoData.Length AndAlso Date.TryParseExact(CStr(v), FormatoData, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                End Select
            Catch ex As Exception
            End Try
            Return v
        End Function

        Private Shared Function LeggiData(ByVal testo As String) As Object
            Dim d As Date
            If Date.TryParseExact(testo, FormatoData, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(testo, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Return testo
        End Function

        ''' <summary>Columns of a table in order, with their Jet types (from PRAGMA table_info; kept until the next DDL).</summary>
        Friend Function Colonne(ByVal tabella As String) As List(Of KeyValuePair(Of String, TipoJet))
            Dim elenco As List(Of KeyValuePair(Of String, TipoJet)) = Nothing
            Dim chiave As String = If(mModo = ModoJet.Database, mPercorso, "memoria" & GetHashCode()) & "|" & tabella
            SyncLock mColonne
                If mColonne.TryGetValue(chiave, elenco) Then Return elenco
            End SyncLock
            elenco = New List(Of KeyValuePair(Of String, TipoJet))
            Using cmd As New SqliteCommand("PRAGMA table_info([" & tabella.Replace("]", "") & "])", mInterna)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        elenco.Add(New KeyValuePair(Of String, TipoJet)(r.GetString(1), TipoDaDichiarato(If(r.IsDBNull(2), "", r.GetString(2)))))
                    End While
                End Using
            End Using
            SyncLock mColonne
                mColonne(chiave) = elenco
            End SyncLock
            Return elenco
        End Function

        Friend Shared Sub DimenticaColonne()
            SyncLock mColonne
                mColonne.Clear()
            End SyncLock
        End Sub

        Private Shared Function Scrivi(ByVal g As Gettone) As String
            Select Case g.Genere
                Case Genere.Parola : Return Normalizza(g.Testo)
                Case Genere.Nome : Return "[" & Normalizza(g.Testo) & "]"
                Case Genere.Parametro : Return "?"
                Case Genere.DataJet : Return "'" & TestoData(DataJet(g.Testo)) & "'"
                Case Genere.Stringa
                    If g.Tipo <> TipoJet.Testo AndAlso g.Tipo <> TipoJet.Nessuno Then
                        Dim v As Object = ConvertiValore(g.Testo, g.Tipo)
                        If TypeOf v Is Double OrElse TypeOf v Is Long OrElse TypeOf v Is Integer Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
                        Return "'" & CStr(v).Replace("'", "''") & "'"
                    End If
                    Return "'" & g.Testo.Replace("'", "''") & "'"
            End Select
            Return g.Testo
        End Function

        Private Shared Function Scrivi(ByVal g As List(Of Gettone), ByVal da As Integer, ByVal a As Integer) As String
            Dim s As New StringBuilder
            For i As Integer = da To a - 1
                If s.Length > 0 Then s.Append(" ")
                s.Append(Scrivi(g(i)))
            Next
            Return s.ToString
        End Function

        ''' <summary>Splits tokens da..a-1 at the commas outside brackets.</summary>
        Private Shared Function Dividi(ByVal g As List(Of Gettone), ByVal da As Integer, ByVal a As Integer) As List(Of List(Of Gettone))
            Dim parti As New List(Of List(Of Gettone))
            Dim parte As New List(Of Gettone)
            Dim livello As Integer = 0
            For i As Integer = da To a - 1
                If g(i).Uguale("(") Then livello += 1
                If g(i).Uguale(")") Then livello -= 1
                If livello = 0 AndAlso g(i).Uguale(",") Then
                    parti.Add(parte)
                    parte = New List(Of Gettone)
                Else
                    parte.Add(g(i))
                End If
            Next
            If parte.Count > 0 Then parti.Add(parte)
            Return parti
        End Function

        ''' <summary>Index of the bracket closing the one at index i.</summary>
        Private Shared Function Chiusa(ByVal g As List(Of Gettone), ByVal i As Integer) As Integer
            Dim livello As Integer = 0
            For j As Integer = i To g.Count - 1
                If g(j).Uguale("(") Then livello += 1
                If g(j).Uguale(")") Then livello -= 1
                If livello = 0 Then Return j
            Next
            Return g.Count
        End Function

        ''' <summary>A Jet column definition (name type[(n)] [DEFAULT ..] [NOT NULL] [PRIMARY KEY]) in SQLite.</summary>
        Private Shared Function DefinizioneColonna(ByVal p As List(Of Gettone)) As String
            If p.Count < 2 OrElse p(1).Genere <> Genere.Parola Then Return Scrivi(p, 0, p.Count)
            Dim nome As String = "[" & Normalizza(p(0).Testo) & "]"
            Dim parola As String = p(1).Testo.ToUpperInvariant
            Dim k As Integer = 2
            Dim dimensione As String = ""
            If k < p.Count AndAlso p(k).Uguale("(") Then
                Dim j As Integer = Chiusa(p, k)
                dimensione = "(" & Scrivi(p, k + 1, j) & ")"
                k = j + 1
            ElseIf k < p.Count AndAlso p(k).Genere = Genere.Numero Then
                dimensione = "(" & p(k).Testo & ")"
                k += 1
            End If
            Dim resto As New List(Of Gettone)(p.GetRange(k, p.Count - k))
            Dim tipo As String
            Select Case TipoDaDichiarato(parola)
                Case TipoJet.Intero
                    tipo = "INTEGER"
                    If parola = "COUNTER" OrElse parola = "AUTOINCREMENT" Then
                        ' SQLite autoincrements only an INTEGER PRIMARY KEY, so a COUNTER column
                        ' here always becomes the table's key and any PRIMARY KEY written after it
                        ' is removed; in Jet, a counter need not be the key.
                        tipo = "INTEGER PRIMARY KEY AUTOINCREMENT"
                        For i As Integer = resto.Count - 2 To 0 Step -1
                            If resto(i).Uguale("PRIMARY") AndAlso resto(i + 1).Uguale("KEY") Then resto.RemoveRange(i, 2)
                        Next
                    End If
                Case TipoJet.Corto : tipo = "SMALLINT"
                Case TipoJet.Byte : tipo = "TINYINT"
                Case TipoJet.Doppio : tipo = "DOUBLE"
                Case TipoJet.Singolo : tipo = "REAL"
                ' DECIMAL and NUMERIC also land here and lose their (p, s), while Jet keeps a
                ' DECIMAL column with its own precision and scale.
                Case TipoJet.Valuta : tipo = "CURRENCY"
                Case TipoJet.Data : tipo = "DATETIME"
                Case TipoJet.SiNo : tipo = "BIT"
                Case TipoJet.Binario : tipo = "BLOB"
                Case TipoJet.Testo
                    ' SQLite ignores the (n) of TEXT(n), so text longer than the column is stored
                    ' whole, where Jet refuses it as too long for the field.
                    tipo = If(parola = "MEMO" OrElse parola = "LONGTEXT" OrElse parola = "LONGCHAR" OrElse parola = "NOTE", "TEXT", "TEXT" & dimensione) & " COLLATE NOCASE"
                Case Else
                    tipo = parola & dimensione
            End Select
            Return (nome & " " & tipo & " " & Scrivi(resto, 0, resto.Count)).TrimEnd
        End Function

        ''' <summary>Jet SQL into SQLite statements, with the Jet type each parameter is headed for.</summary>
        Friend Function Traduci(ByVal sql As String) As List(Of Istruzione)
            Dim g As List(Of Gettone) = Scomponi(sql)
            While g.Count > 0 AndAlso g(g.Count - 1).Uguale(";")
                g.RemoveAt(g.Count - 1)
            End While
            Dim risultato As New List(Of Istruzione)
            If g.Count = 0 Then Return risultato
            If mModo <> ModoJet.Database Then PreparaTabelleEsterne(g)

            If g.Count > 3 AndAlso g(0).Uguale("ALTER") AndAlso g(1).Uguale("TABLE") AndAlso (g(3).Uguale("ADD") OrElse g(3).Uguale("ALTER")) Then
                Dim tabella As String = g(2).Testo
                Dim k As Integer = 4
                If k < g.Count AndAlso g(k).Uguale("COLUMN") Then k += 1
                If g(3).Uguale("ALTER") Then
                    risultato.Add(New Istruzione With {.Tabella = tabella, .Ricostruzione = g.GetRange(k, g.Count - k)})
                Else
                    For Each parte As List(Of Gettone) In Dividi(g, k, g.Count)
                        risultato.Add(New Istruzione With {.Testo = "ALTER TABLE [" & Normalizza(tabella) & "] ADD COLUMN " & DefinizioneColonna(parte)})
                    Next
                End If
                Return risultato
            End If

            If g.Count > 3 AndAlso g(0).Uguale("CREATE") AndAlso g(1).Uguale("TABLE") AndAlso g(3).Uguale("(") Then
                Dim fine As Integer = Chiusa(g, 3)
                Dim definizioni As New List(Of String)
                For Each parte As List(Of Gettone) In Dividi(g, 4, fine)
                    If parte(0).Uguale("CONSTRAINT") OrElse parte(0).Uguale("PRIMARY") OrElse parte(0).Uguale("UNIQUE") OrElse parte(0).Uguale("FOREIGN") Then
                        definizioni.Add(Scrivi(parte, 0, parte.Count))
                    Else
                        definizioni.Add(DefinizioneColonna(parte))
                    End If
                Next
                risultato.Add(New Istruzione With {.Testo = Scrivi(g, 0, 4) & " " & String.Join(", ", definizioni.ToArray) & " " & Scrivi(g, fine, g.Count)})
                Return risultato
            End If

            ' Only DELETE * and Len are rewritten here. Other Jet syntax reaches SQLite as
            ' written: TOP n, which SQLite rejects, and & for joining text, which SQLite reads as
            ' a bitwise AND.
            If g(0).Uguale("DELETE") AndAlso g.Count > 1 AndAlso g(1).Uguale("*") Then g.RemoveAt(1)
            For i As Integer = 0 To g.Count - 2
                If g(i).Uguale("LEN") AndAlso g(i + 1).Uguale("(") Then g(i).Testo = "length"
            Next
            AssegnaTipi(g)
            Dim istruzione As New Istruzione With {.Testo = Scrivi(g, 0, g.Count)}
            For Each t As Gettone In g
                If t.Genere = Genere.Parametro Then istruzione.TipiParametri.Add(t.Tipo)
            Next
            risultato.Add(istruzione)
            Return risultato
        End Function

        ''' <summary>Marks each string and parameter with the type of the column it is written to or compared with.</summary>
        Private Sub AssegnaTipi(ByVal g As List(Of Gettone))
            Dim tipi As New Dictionary(Of String, TipoJet)(StringComparer.OrdinalIgnoreCase)
            Dim tabellaInserimento As String = Nothing
            For i As Integer = 0 To g.Count - 2
                If (g(i).Uguale("FROM") OrElse g(i).Uguale("JOIN") OrElse g(i).Uguale("INTO") OrElse g(i).Uguale("UPDATE")) AndAlso g(i + 1).ENome Then
                    If g(i).Uguale("INTO") Then tabellaInserimento = g(i + 1).Testo
                    For Each c As KeyValuePair(Of String, TipoJet) In Colonne(Normalizza(g(i + 1).Testo))
                        If Not tipi.ContainsKey(c.Key) Then tipi.Add(c.Key, c.Value)
                    Next
                End If
            Next
            If tipi.Count = 0 Then Return

            For i As Integer = 0 To g.Count - 1
                If g(i).Genere <> Genere.Stringa AndAlso g(i).Genere <> Genere.Parametro Then Continue For
                Dim colonna As Gettone = Nothing
                If i >= 2 AndAlso Confronto(g(i - 1)) AndAlso g(i - 2).ENome Then
                    colonna = g(i - 2)
                ElseIf i + 2 < g.Count AndAlso Confronto(g(i + 1)) AndAlso g(i + 2).ENome Then
                    colonna = g(i + 2)
                End If
                If colonna IsNot Nothing Then Assegna(g(i), tipi, colonna.Testo)
            Next

            If tabellaInserimento Is Nothing Then Return
            Dim nomi As New List(Of String)
            Dim v As Integer = g.FindIndex(Function(t) t.Uguale("VALUES"))
            If v < 0 OrElse v + 1 >= g.Count OrElse Not g(v + 1).Uguale("(") Then Return
            Dim inizio As Integer = g.FindIndex(Function(t) t.Uguale("INTO")) + 2
            If inizio < v AndAlso g(inizio).Uguale("(") Then
                For Each parte As List(Of Gettone) In Dividi(g, inizio + 1, Chiusa(g, inizio))
                    nomi.Add(If(parte.Count = 1, Normalizza(parte(0).Testo), ""))
                Next
            Else
                For Each c As KeyValuePair(Of String, TipoJet) In Colonne(Normalizza(tabellaInserimento))
                    nomi.Add(c.Key)
                Next
            End If
            Dim valori As List(Of List(Of Gettone)) = Dividi(g, v + 2, Chiusa(g, v + 1))
            For k As Integer = 0 To Math.Min(nomi.Count, valori.Count) - 1
                If valori(k).Count = 1 Then Assegna(valori(k)(0), tipi, nomi(k))
            Next
        End Sub

        Private Shared Sub Assegna(ByVal valore As Gettone, ByVal tipi As Dictionary(Of String, TipoJet), ByVal colonna As String)
            Dim tipo As TipoJet
            If tipi.TryGetValue(Normalizza(colonna), tipo) Then valore.Tipo = tipo
        End Sub

        Private Shared Function Confronto(ByVal t As Gettone) As Boolean
            Return t.Uguale("=") OrElse t.Uguale("<>") OrElse t.Uguale("<") OrElse t.Uguale(">") OrElse t.Uguale("<=") OrElse t.Uguale(">=") OrElse t.Uguale("!=") OrElse t.Uguale("LIKE")
        End Function

        ''' <summary>ALTER TABLE t ALTER [COLUMN] c type: SQLite can't change a column's type, so the table is rebuilt with the new definition.</summary>
        Private Sub Ricostruisci(ByVal ist As Istruzione)
            Dim tabella As String = Normalizza(ist.Tabella)
            Dim creazione As String
            Using cmd As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type='table' AND name=? COLLATE NOCASE", mInterna)
                cmd.Parameters.Add(New SqliteParameter With {.Value = tabella})
                creazione = TryCast(cmd.ExecuteScalar(), String)
            End Using
            If creazione Is Nothing Then Throw New OleDbException("Table '" & ist.Tabella & "' does not exist.", Nothing)
            Dim g As List(Of Gettone) = Scomponi(creazione)
            Dim aperta As Integer = g.FindIndex(Function(t) t.Uguale("("))
            Dim parti As List(Of List(Of Gettone)) = Dividi(g, aperta + 1, Chiusa(g, aperta))
            Dim colonna As String = Normalizza(ist.Ricostruzione(0).Testo)
            Dim trovata As Boolean = False
            Dim definizioni As New List(Of String)
            For Each parte As List(Of Gettone) In parti
                If parte(0).ENome AndAlso String.Equals(Normalizza(parte(0).Testo), colonna, StringComparison.OrdinalIgnoreCase) Then
                    definizioni.Add(DefinizioneColonna(ist.Ricostruzione))
                    trovata = True
                Else
                    definizioni.Add(Scrivi(parte, 0, parte.Count))
                End If
            Next
            If Not trovata Then Throw New OleDbException("Column '" & ist.Ricostruzione(0).Testo & "' does not exist in table '" & ist.Tabella & "'.", Nothing)
            ' Dropping the old table also drops its indexes and triggers, and the rebuilt table
            ' does not get them back, unlike Jet's ALTER COLUMN, which leaves the table's other
            ' indexes in place.
            For Each testo As String In New String() {
                    "CREATE TABLE [jet_ricostruzione] (" & String.Join(", ", definizioni.ToArray) & ")",
                    "INSERT INTO [jet_ricostruzione] SELECT * FROM [" & tabella & "]",
                    "DROP TABLE [" & tabella & "]",
                    "ALTER TABLE [jet_ricostruzione] RENAME TO [" & tabella & "]"}
                Using cmd As New SqliteCommand(testo, mInterna)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub

    End Class

End Namespace
