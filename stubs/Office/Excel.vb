' Stand-in for Microsoft Excel automation (there is no Excel to automate here): the few
' Microsoft.Office.Interop.Excel types and members the program calls, typed (New Excel.Application)
' or late bound (CreateObject("Excel.Application"), found by the ProgId below). They read and
' write real .xls/.xlsx workbooks through NPOI. Compiled into the program.

Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

Namespace Global.Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Application owns a single Workbooks list that keeps the open workbooks and the active one.
    ''' The active one is the last opened or added, or, once that one is closed, the last still
    ''' open. Workbook holds an NPOI workbook and its full path. Sheets, Worksheet and Range are
    ''' fresh wrappers built on each access, keeping only their workbook, sheet and cell position,
    ''' so every read and write goes straight to the NPOI workbook in memory. Nothing reaches disk
    ''' except through SaveAs, which Close(True) calls for a workbook that has a path.
    ''' </summary>
    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        ''' <summary>
        ''' Visible only stores the value and no window appears, unlike Excel, where True shows the
        ''' application.
        ''' </summary>
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The columns of the active sheet (Columns.AutoFit()).</summary>
        Public ReadOnly Property Columns As Range
            Get
                If Workbooks.Attivo Is Nothing Then Throw New COMException("Nessuna cartella di lavoro aperta.")
                Return New Range(Workbooks.Attivo.ActiveSheet, 0, 0)
            End Get
        End Property

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Private ReadOnly aperti As New List(Of Workbook)
        Friend Attivo As Workbook

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        Public Function Open(ByVal Filename As String) As Workbook
            Dim wb As IWorkbook
            ' Read into memory so that the file stays free for Close(True)/SaveAs.
            Using ms As New MemoryStream(File.ReadAllBytes(Filename))
                wb = WorkbookFactory.Create(ms)
            End Using
            Return Aggiungi(New Workbook(Me, wb, Path.GetFullPath(Filename)))
        End Function

        ''' <summary>A new workbook with one sheet, Foglio1 (saved as Excel 97-2003).</summary>
        Public Function Add() As Workbook
            Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
            wb.CreateSheet("Foglio1")
            Return Aggiungi(New Workbook(Me, wb, Nothing))
        End Function

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Close()
            aperti.Clear()
            Attivo = Nothing
        End Sub

        Private Function Aggiungi(ByVal wb As Workbook) As Workbook
            aperti.Add(wb)
            Attivo = wb
            Return wb
        End Function

        Friend Sub Rimuovi(ByVal wb As Workbook)
            aperti.Remove(wb)
            If Attivo Is wb Then Attivo = If(aperti.Count > 0, aperti(aperti.Count - 1), Nothing)
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly elenco As Workbooks
        Friend ReadOnly Libro As IWorkbook
        Friend Percorso As String
        Private stileDate As ICellStyle

        Friend Sub New(ByVal elenco As Workbooks, ByVal libro As IWorkbook, ByVal percorso As String)
            Me.elenco = elenco
            Me.Libro = libro
            Me.Percorso = percorso
        End Sub

        ''' <summary>Worksheets(1), Worksheets("Foglio1"), For Each.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return New Worksheet(Me, Libro.GetSheetAt(Libro.ActiveSheetIndex))
            End Get
        End Property

        ''' <summary>Saves in the workbook's own format (Excel 97-2003 for Workbooks.Add).</summary>
        Public Sub SaveAs(ByVal Filename As String)
            Percorso = Path.GetFullPath(Filename)
            ' FileMode.Create replaces an existing file without the overwrite prompt that Excel
            ' shows when its alerts are on.
            Using fs As New FileStream(Percorso, FileMode.Create, FileAccess.Write)
                Libro.Write(fs)
            End Using
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            ' A workbook from Add has no path, so Close(True) drops it without writing anything,
            ' where Excel would ask for a file name.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso Percorso IsNot Nothing Then SaveAs(Percorso)
            elenco.Rimuovi(Me)
        End Sub

        Friend ReadOnly Property StileData As ICellStyle
            Get
                If stileDate Is Nothing Then
                    stileDate = Libro.CreateCellStyle()
                    stileDate.DataFormat = 14 ' built-in short date, shown in the machine's format
                End If
                Return stileDate
            End Get
        End Property
    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly wb As Workbook

        Friend Sub New(ByVal wb As Workbook)
            Me.wb = wb
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return wb.Libro.NumberOfSheets
            End Get
        End Property

        ''' <summary>By position from 1 or by name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Dim i As Integer = -1
                If TypeOf Index Is String Then
                    For n As Integer = 0 To wb.Libro.NumberOfSheets - 1
                        If String.Equals(wb.Libro.GetSheetName(n), CStr(Index), StringComparison.OrdinalIgnoreCase) Then i = n
                    Next
                Else
                    i = CInt(Index) - 1
                End If
                If i < 0 OrElse i >= wb.Libro.NumberOfSheets Then Throw New COMException("Indice non compreso nell'intervallo.", &H8002000B)
                Return New Worksheet(wb, wb.Libro.GetSheetAt(i))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim fogli As New List(Of Worksheet)
            For n As Integer = 1 To Count
                fogli.Add(Item(n))
            Next
            Return fogli.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Cartella As Workbook
        Friend ReadOnly Foglio As ISheet

        Friend Sub New(ByVal cartella As Workbook, ByVal foglio As ISheet)
            Me.Cartella = cartella
            Me.Foglio = foglio
        End Sub

        Public Property Name As String
            Get
                Return Foglio.SheetName
            End Get
            Set(ByVal value As String)
                Cartella.Libro.SetSheetName(Cartella.Libro.GetSheetIndex(Foglio), value)
            End Set
        End Property

        Public Sub Activate()
            Cartella.Libro.SetActiveSheet(Cartella.Libro.GetSheetIndex(Foglio))
        End Sub

        ''' <summary>Cells(row, column) from 1: the Range of one cell; assigning sets its value.</summary>
        Public Property Cells(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Return New Range(Me, CInt(RowIndex), CInt(ColumnIndex))
            End Get
            Set(ByVal value As Object)
                Dim r As New Range(Me, CInt(RowIndex), CInt(ColumnIndex))
                r.Value = If(TypeOf value Is Range, DirectCast(value, Range).Value, value)
            End Set
        End Property
    End Class

    ''' <summary>One cell (row and column from 1), or all the columns of a sheet (row and column 0).</summary>
    Public Class Range
        Private ReadOnly ws As Worksheet
        Private ReadOnly riga As Integer
        Private ReadOnly colonna As Integer

        Friend Sub New(ByVal ws As Worksheet, ByVal riga As Integer, ByVal colonna As Integer)
            Me.ws = ws
            Me.riga = riga
            Me.colonna = colonna
        End Sub

        ''' <summary>Nothing for an empty cell, else Double, Date, String or Boolean, as Excel gives them.</summary>
        Public Property Value As Object
            Get
                Dim r As IRow = ws.Foglio.GetRow(riga - 1)
                Dim c As ICell = If(r Is Nothing, Nothing, r.GetCell(colonna - 1))
                If c Is Nothing Then Return Nothing
                Select Case If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(c) Then Return c.DateCellValue
                        Return c.NumericCellValue
                    Case CellType.String
                        Return c.StringCellValue
                    Case CellType.Boolean
                        Return c.BooleanCellValue
                    ' Error cells and blank cells both give Nothing here, whereas Excel gives an
                    ' error code for an error cell.
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Dim r As IRow = If(ws.Foglio.GetRow(riga - 1), ws.Foglio.CreateRow(riga - 1))
                Dim c As ICell = If(r.GetCell(colonna - 1), r.CreateCell(colonna - 1))
                Dim numero As Double
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    c.SetCellType(CellType.Blank)
                ElseIf TypeOf value Is Date Then
                    c.SetCellValue(CDate(value))
                    c.CellStyle = ws.Cartella.StileData
                ElseIf TypeOf value Is Boolean Then
                    c.SetCellValue(CBool(value))
                ElseIf TypeOf value Is String Then
                    ' As when typing in Excel: a leading apostrophe keeps the rest as text, and
                    ' text that reads as a number becomes a number.
                    Dim s As String = CStr(value)
                    If s.StartsWith("'") Then
                        c.SetCellValue(s.Substring(1))
                    ElseIf s.Trim <> "" AndAlso Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, numero) Then
                        c.SetCellValue(numero)
                    Else
                        c.SetCellValue(s)
                    End If
                ElseIf TypeOf value Is IConvertible AndAlso Double.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, numero) Then
                    c.SetCellValue(numero)
                Else
                    c.SetCellValue(value.ToString)
                End If
            End Set
        End Property

        ''' <summary>Widens every used column of the sheet to fit its contents.</summary>
        Public Sub AutoFit()
            Dim ultima As Integer = 0
            For i As Integer = ws.Foglio.FirstRowNum To ws.Foglio.LastRowNum
                Dim r As IRow = ws.Foglio.GetRow(i)
                If r IsNot Nothing Then ultima = Math.Max(ultima, r.LastCellNum)
            Next
            For i As Integer = 0 To ultima - 1
                ws.Foglio.AutoSizeColumn(i)
            Next
        End Sub
    End Class

End Namespace
