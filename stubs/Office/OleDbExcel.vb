' Part of the stand-in for the Jet/ACE OLE DB provider (stubs/OleDb): what the Excel ISAM
' (Extended Properties "Excel 8.0" / "Excel 12.0") and the text ISAM ("text;HDR=Yes;FMT=Delimited(;)")
' read. The sheet ([Sheet$]) is read through NPOI, the CSV file from the folder in Data Source;
' with HDR=Yes the first row gives the column names, otherwise they are F1, F2, ...
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports NPOI.SS.UserModel

Namespace Global.System.Data.OleDb

    Partial Public Class OleDbConnection

        Private Sub LeggiTabellaEsterna(ByVal nome As String, ByRef tabella As DataTable)
            Dim intestazione As Boolean = mProprietà.Replace(" ", "").IndexOf("HDR=NO", StringComparison.OrdinalIgnoreCase) < 0
            Dim righe As New List(Of Object())
            If mModo = ModoJet.Excel Then
                LeggiFoglio(mPercorso.Replace("\"c, "/"c), nome.TrimEnd("$"c), righe)
            Else
                LeggiCsv(Path.Combine(mPercorso.Replace("\"c, "/"c), nome), righe)
            End If
            Dim colonne As Integer = 0
            For Each r As Object() In righe
                colonne = Math.Max(colonne, r.Length)
            Next
            tabella = New DataTable(nome)
            For c As Integer = 0 To colonne - 1
                Dim titolo As String = "F" & (c + 1)
                If intestazione AndAlso righe.Count > 0 AndAlso c < righe(0).Length AndAlso Not TypeOf righe(0)(c) Is DBNull AndAlso CStr(righe(0)(c)).Trim <> "" Then titolo = CStr(righe(0)(c)).Trim
                If tabella.Columns.Contains(titolo) Then titolo &= (c + 1)
                ' Every column is typed Object, so each value keeps its own cell's type, whereas
                ' the Jet/ACE provider gives each column one type guessed from its first rows and
                ' returns null for values that don't fit it.
                tabella.Columns.Add(titolo, GetType(Object))
            Next
            For i As Integer = If(intestazione, 1, 0) To righe.Count - 1
                Dim riga(colonne - 1) As Object
                For c As Integer = 0 To colonne - 1
                    riga(c) = If(c < righe(i).Length, righe(i)(c), DBNull.Value)
                Next
                tabella.Rows.Add(riga)
            Next
        End Sub

        Private Shared Sub LeggiFoglio(ByVal percorso As String, ByVal nomeFoglio As String, ByVal righe As List(Of Object()))
            Using flusso As New FileStream(percorso, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim cartella As IWorkbook = WorkbookFactory.Create(flusso)
                Dim foglio As ISheet = Nothing
                For i As Integer = 0 To cartella.NumberOfSheets - 1
                    If String.Equals(cartella.GetSheetName(i), nomeFoglio, StringComparison.OrdinalIgnoreCase) Then foglio = cartella.GetSheetAt(i)
                Next
                If foglio Is Nothing Then Throw New OleDbException("'" & nomeFoglio & "$' is not a valid name.", Nothing)
                For r As Integer = foglio.FirstRowNum To foglio.LastRowNum
                    Dim riga As IRow = foglio.GetRow(r)
                    If riga Is Nothing OrElse riga.LastCellNum <= 0 Then
                        righe.Add(New Object() {})
                        Continue For
                    End If
                    Dim valori(riga.LastCellNum - 1) As Object
                    For c As Integer = 0 To riga.LastCellNum - 1
                        valori(c) = ValoreCella(riga.GetCell(c))
                    Next
                    righe.Add(valori)
                Next
            End Using
        End Sub

        Private Shared Function ValoreCella(ByVal cella As ICell) As Object
            If cella Is Nothing Then Return DBNull.Value
            Dim tipo As CellType = If(cella.CellType = CellType.Formula, cella.CachedFormulaResultType, cella.CellType)
            Select Case tipo
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cella) Then Return cella.DateCellValue
                    Return cella.NumericCellValue
                Case CellType.String
                    If cella.StringCellValue = "" Then Return DBNull.Value
                    Return cella.StringCellValue
                Case CellType.Boolean
                    Return cella.BooleanCellValue
            End Select
            Return DBNull.Value
        End Function

        Private Sub LeggiCsv(ByVal percorso As String, ByVal righe As List(Of Object()))
            Dim separatore As Char = ","c
            Dim formato As Integer = mProprietà.IndexOf("Delimited(", StringComparison.OrdinalIgnoreCase)
            If formato >= 0 AndAlso formato + 10 < mProprietà.Length Then separatore = mProprietà(formato + 10)
            Using lettore As New StreamReader(percorso, Encoding.GetEncoding(1252), True)
                While Not lettore.EndOfStream
                    Dim linea As String = lettore.ReadLine()
                    If linea = "" Then Continue While
                    Dim campi As New List(Of Object)
                    Dim campo As New StringBuilder
                    Dim virgolette As Boolean = False
                    For i As Integer = 0 To linea.Length - 1
                        Dim c As Char = linea(i)
                        If c = """"c Then
                            If virgolette AndAlso i + 1 < linea.Length AndAlso linea(i + 1) = """"c Then
                                campo.Append(c)
                                i += 1
                            Else
                                virgolette = Not virgolette
                            End If
                        ElseIf c = separatore AndAlso Not virgolette Then
                            campi.Add(If(campo.Length = 0, CObj(DBNull.Value), campo.ToString))
                            campo.Clear()
                        Else
                            campo.Append(c)
                        End If
                    Next
                    campi.Add(If(campo.Length = 0, CObj(DBNull.Value), campo.ToString))
                    righe.Add(campi.ToArray)
                End While
            End Using
        End Sub

    End Class

End Namespace
