' Stand-in for the Office Web Components 11 spreadsheet object model (namespace OWC11), which
' can't be had here. Written from the program's callers: only the members they use, working on
' real cells. The same workbook store serves the Excel stand-in (Excel.vb).
Imports System.Globalization
Imports System.Reflection

Namespace OWC11

    Public Enum SheetExportActionEnum
        ssExportActionNone = 0
    End Enum

    Public Enum SheetExportFormat
        ssExportXMLSpreadsheet = 1
    End Enum

    Public Enum SheetFilterFunction
        ssFilterFunctionInclude = 1
        ssFilterFunctionExclude = 2
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
        xlPrevious = 2
    End Enum

    Public Class Cell
        Public Value As Object
        Public NumberFormat As String = ""
        Public HorizontalAlignment As Integer
    End Class

    Public Class RowData
        Public Hidden As Boolean
        Public ReadOnly Cells As New Dictionary(Of Integer, Cell)
    End Class

    ''' <summary>The workbook store: sheets, the active sheet, the selection and the last Find.</summary>
    Public Class Workbook
        Public ReadOnly Worksheets As Sheets
        Friend mActive As Worksheet
        Friend mSelection As Range
        Friend mActiveCell As Range
        Friend FindWhat As String, FindLookAt As Integer = 1, FindMatchCase As Boolean

        Public Event SheetActivate(ByVal sh As Worksheet)
        Public Event SheetChange(ByVal sh As Worksheet, ByVal target As Range)
        Public Event SelectionChange(ByVal target As Range)

        Public Sub New(Optional ByVal withSheet As Boolean = True)
            Worksheets = New Sheets(Me)
            If withSheet Then mActive = Worksheets.Insert(0, "Sheet1")
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return mActive
            End Get
        End Property

        ''' <summary>
        ''' Activating a sheet here always moves the selection and active cell to its A1, unlike
        ''' Excel, which keeps each sheet's own selection when the sheet is activated again.
        ''' </summary>
        Friend Sub Activate(ByVal ws As Worksheet)
            If ws Is mActive Then Return
            mActive = ws
            mSelection = ws.Cells(1, 1) : mActiveCell = mSelection
            RaiseEvent SheetActivate(ws)
        End Sub

        Friend Sub Changed(ByVal target As Range)
            target.Sheet.Dirty = True
            RaiseEvent SheetChange(target.Sheet, target)
        End Sub

        Friend Sub SetSelection(ByVal sel As Range, ByVal active As Range)
            mSelection = sel : mActiveCell = active
            RaiseEvent SelectionChange(sel)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(ByVal b As Workbook)
            Book = b
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    For Each ws As Worksheet In List
                        If String.Equals(ws.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return ws
                    Next
                    Throw New ArgumentException("No sheet named " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Friend Function Insert(ByVal at As Integer, ByVal name As String) As Worksheet
            Dim ws As New Worksheet(Book, name)
            List.Insert(at, ws)
            Return ws
        End Function

        ''' <summary>Puts a new sheet before the active one and activates it.</summary>
        Public Function Add() As Worksheet
            Dim n As Integer = List.Count + 1
            Do While List.Exists(Function(s) s.Name = "Sheet" & n) : n += 1 : Loop
            Dim ws As Worksheet = Insert(Math.Max(0, List.IndexOf(Book.mActive)), "Sheet" & n)
            ws.Activate()
            Return ws
        End Function
    End Class

    Public Class Worksheet
        Public Const MaxRows As Integer = 65536
        Public Const MaxCols As Integer = 256
        Friend ReadOnly Book As Workbook
        Public Property Name As String
        Friend ReadOnly RowList As New List(Of RowData)
        Friend ReadOnly HiddenCols As New HashSet(Of Integer)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend Filter As AutoFilter
        Friend Dirty As Boolean = True
        Private UsedRows, UsedCols As Integer

        Friend Sub New(ByVal b As Workbook, ByVal sName As String)
            Book = b : Name = sName
        End Sub

        Public Sub Activate()
            Book.Activate(Me)
        End Sub

        Public Sub Delete()
            ' No check keeps a sheet in the book: deleting the only sheet leaves the list empty
            ' with that sheet still set as active. Excel refuses to delete the last visible sheet,
            ' and it can ask for confirmation first, which this never does.
            Dim i As Integer = Book.Worksheets.List.IndexOf(Me)
            Book.Worksheets.List.Remove(Me)
            If Book.mActive Is Me AndAlso Book.Worksheets.Count > 0 Then
                Book.Activate(Book.Worksheets.List(Math.Min(i, Book.Worksheets.Count - 1)))
            End If
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, RangeKind.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, RangeKind.Columns)
            End Get
        End Property

        Public Function Range(ByVal Cell1 As Range, ByVal Cell2 As Range) As Range
            Return New Range(Me, Math.Min(Cell1.Row, Cell2.Row), Math.Min(Cell1.Column, Cell2.Column),
                             Math.Max(Cell1.Row, Cell2.Row), Math.Max(Cell1.Column, Cell2.Column), RangeKind.Cells)
        End Function

        ''' <summary>From A1 to the last row and column that hold a value.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' Only cells holding a value count here. Excel's used range also takes in cells
                ' that carry only formatting.
                If Dirty Then
                    UsedRows = 1 : UsedCols = 1
                    For r As Integer = 0 To RowList.Count - 1
                        For Each kv As KeyValuePair(Of Integer, Cell) In RowList(r).Cells
                            If Not IsBlank(kv.Value.Value) Then
                                UsedRows = r + 1
                                UsedCols = Math.Max(UsedCols, kv.Key)
                            End If
                        Next
                    Next
                    Dirty = False
                End If
                Return New Range(Me, 1, 1, UsedRows, UsedCols, RangeKind.Cells)
            End Get
        End Property

        Public Property AutoFilterMode As Boolean
            Get
                Return Filter IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If Not value Then Filter = Nothing
            End Set
        End Property

        Public ReadOnly Property AutoFilter As AutoFilter
            Get
                ' With no filter on, this gives an empty filter whose Apply does nothing, where
                ' Excel returns Nothing.
                Return If(Filter, New AutoFilter(Nothing))
            End Get
        End Property

        ''' <summary>Excel's PrintOut: the printer can't be had here, so the visible rows and columns go, as
        ''' tab-separated cell texts, into a new file in the folder Printed.</summary>
        Public Sub PrintOut()
            Dim dir As String = IO.Path.Combine(Environment.CurrentDirectory, "Printed")
            IO.Directory.CreateDirectory(dir)
            Dim used As Range = UsedRange
            Dim sb As New Text.StringBuilder
            For r As Integer = 1 To used.Rows.Count
                If Not IsRowHidden(r) Then
                    Dim parts As New List(Of String)
                    For c As Integer = 1 To used.Columns.Count
                        If Not HiddenCols.Contains(c) Then parts.Add(CellText(GetCell(r, c, False)))
                    Next
                    sb.AppendLine(String.Join(vbTab, parts))
                End If
            Next
            IO.File.WriteAllText(IO.Path.Combine(dir, Name & "-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt"), sb.ToString())
        End Sub

        Friend Function GetCell(ByVal r As Integer, ByVal c As Integer, ByVal create As Boolean) As Cell
            If r > RowList.Count Then
                If Not create Then Return Nothing
                Do While RowList.Count < r : RowList.Add(New RowData) : Loop
            End If
            Dim cl As Cell = Nothing
            If Not RowList(r - 1).Cells.TryGetValue(c, cl) AndAlso create Then
                cl = New Cell
                RowList(r - 1).Cells(c) = cl
            End If
            Return cl
        End Function

        Friend Function IsRowHidden(ByVal r As Integer) As Boolean
            Return r <= RowList.Count AndAlso RowList(r - 1).Hidden
        End Function

        Friend Sub SetRowHidden(ByVal r As Integer, ByVal value As Boolean)
            If r > RowList.Count AndAlso Not value Then Return
            Do While RowList.Count < r : RowList.Add(New RowData) : Loop
            RowList(r - 1).Hidden = value
        End Sub

        Friend Function ColumnWidth(ByVal c As Integer) As Double
            Dim w As Double
            Return If(Widths.TryGetValue(c, w), w, 8.43)
        End Function

        Friend Shared Function IsBlank(ByVal v As Object) As Boolean
            Return v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "")
        End Function

        Private Shared ReadOnly Formats As New Dictionary(Of String, ExcelNumberFormat.NumberFormat)

        ''' <summary>The value as shown through its number format.</summary>
        Friend Shared Function CellText(ByVal cl As Cell) As String
            If cl Is Nothing OrElse cl.Value Is Nothing Then Return ""
            If TypeOf cl.Value Is String Then Return CStr(cl.Value)
            If TypeOf cl.Value Is Boolean Then Return If(CBool(cl.Value), "TRUE", "FALSE")
            Dim fmt As String = If(cl.NumberFormat = "" OrElse cl.NumberFormat = "@", "General", cl.NumberFormat)
            Dim nf As ExcelNumberFormat.NumberFormat = Nothing
            SyncLock Formats
                If Not Formats.TryGetValue(fmt, nf) Then
                    nf = New ExcelNumberFormat.NumberFormat(fmt)
                    Formats(fmt) = nf
                End If
            End SyncLock
            If Not nf.IsValid Then Return Convert.ToString(cl.Value, CultureInfo.CurrentCulture)
            Return nf.Format(cl.Value, CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>A block of cells of one sheet, seen as cells, as rows or as columns.</summary>
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Friend ReadOnly Kind As RangeKind

        Friend Sub New(ByVal ws As Worksheet, ByVal rr1 As Integer, ByVal cc1 As Integer, ByVal rr2 As Integer, ByVal cc2 As Integer, ByVal k As RangeKind)
            Sheet = ws : R1 = rr1 : C1 = cc1 : R2 = rr2 : C2 = cc2 : Kind = k
        End Sub

        Private Shared Function Given(ByVal o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is Missing
        End Function

        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim i As Integer = CInt(RowIndex)
                If Given(ColumnIndex) Then
                    Dim r As Integer = R1 + i - 1, c As Integer = C1 + CInt(ColumnIndex) - 1
                    Return New Range(Sheet, r, c, r, c, RangeKind.Cells)
                End If
                Select Case Kind
                    Case RangeKind.Rows
                        Return New Range(Sheet, R1 + i - 1, C1, R1 + i - 1, C2, RangeKind.Rows)
                    Case RangeKind.Columns
                        Return New Range(Sheet, R1, C1 + i - 1, R2, C1 + i - 1, RangeKind.Columns)
                    Case Else
                        Dim w As Integer = C2 - C1 + 1
                        Return Item((i - 1) \ w + 1, (i - 1) Mod w + 1)
                End Select
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, RangeKind.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, R1, 1, R2, Worksheet.MaxCols, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, 1, C1, Worksheet.MaxRows, C2, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case Kind
                    Case RangeKind.Rows : Return R2 - R1 + 1
                    Case RangeKind.Columns : Return C2 - C1 + 1
                    Case Else : Return (R2 - R1 + 1) * (C2 - C1 + 1)
                End Select
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Public Property Value As Object
            Get
                ' For a block of several cells this reads only the top-left cell, where Excel
                ' returns a two-dimensional array of all the values.
                Dim cl As Cell = Sheet.GetCell(R1, C1, False)
                Return If(cl Is Nothing, Nothing, cl.Value)
            End Get
            Set(ByVal v As Object)
                ' The one value goes into every cell of the block, and an array is stored as a
                ' single value. Excel spreads an array over the cells instead.
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        Dim cl As Cell = Sheet.GetCell(r, c, True)
                        cl.Value = Typed(v, cl.NumberFormat)
                    Next
                Next
                Sheet.Book.Changed(Me)
            End Set
        End Property

        ''' <summary>A text put into a cell that is not text-formatted becomes a number where it
        ''' reads as one, as when typed.</summary>
        Friend Shared Function Typed(ByVal v As Object, ByVal fmt As String) As Object
            Dim d As Double
            If TypeOf v Is String AndAlso fmt <> "@" AndAlso CStr(v).Trim() <> "" AndAlso
               Double.TryParse(CStr(v), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d
            Return v
        End Function

        Public ReadOnly Property Text As String
            Get
                Return Worksheet.CellText(Sheet.GetCell(R1, C1, False))
            End Get
        End Property

        Private Iterator Function ExistingCells(ByVal create As Boolean) As IEnumerable(Of Cell)
            Dim last As Integer = If(create, R2, Math.Min(R2, Sheet.RowList.Count))
            For r As Integer = R1 To last
                For c As Integer = C1 To C2
                    Dim cl As Cell = Sheet.GetCell(r, c, create)
                    If cl IsNot Nothing Then Yield cl
                Next
            Next
        End Function

        Public Property NumberFormat As String
            Get
                ' This reads only the top-left cell, where Excel gives Null when the cells'
                ' formats differ. A General format is stored as an empty string and comes back as
                ' "", where Excel answers "General".
                Dim cl As Cell = Sheet.GetCell(R1, C1, False)
                Return If(cl Is Nothing, "", cl.NumberFormat)
            End Get
            Set(ByVal v As String)
                ' For a block taller than 1000 rows only cells that already exist take the format,
                ' so a value written there later shows as General. Excel formats the whole range,
                ' including cells filled afterwards.
                For Each cl As Cell In ExistingCells(R2 - R1 < 1000)
                    cl.NumberFormat = If(v = "General", "", v)
                Next
            End Set
        End Property

        Public Property HorizontalAlignment As Integer
            Get
                ' An alignment that was never set reads 0 here, while Excel's default is
                ' xlGeneral, which is 1.
                Dim cl As Cell = Sheet.GetCell(R1, C1, False)
                Return If(cl Is Nothing, 0, cl.HorizontalAlignment)
            End Get
            Set(ByVal v As Integer)
                For Each cl As Cell In ExistingCells(R2 - R1 < 1000)
                    cl.HorizontalAlignment = v
                Next
            End Set
        End Property

        ''' <summary>Rows or columns, as the range is seen; True when every one of them is hidden.</summary>
        Public Property Hidden As Boolean
            Get
                If Kind = RangeKind.Columns Then
                    For c As Integer = C1 To C2
                        If Not Sheet.HiddenCols.Contains(c) Then Return False
                    Next
                    Return True
                End If
                For r As Integer = R1 To R2
                    If Not Sheet.IsRowHidden(r) Then Return False
                Next
                Return True
            End Get
            Set(ByVal v As Boolean)
                If Kind = RangeKind.Columns Then
                    For c As Integer = C1 To C2
                        If v Then Sheet.HiddenCols.Add(c) Else Sheet.HiddenCols.Remove(c)
                    Next
                Else
                    For r As Integer = R1 To If(v, R2, Math.Min(R2, Sheet.RowList.Count))
                        Sheet.SetRowHidden(r, v)
                    Next
                End If
            End Set
        End Property

        Public Property ColumnWidth As Double
            Get
                Return Sheet.ColumnWidth(C1)
            End Get
            Set(ByVal v As Double)
                For c As Integer = C1 To C2
                    Sheet.Widths(c) = v
                Next
            End Set
        End Property

        ''' <summary>Deletes the rows of the range; the rows below move up.</summary>
        Public Sub Delete()
            ' Whole rows are removed whatever the columns or the kind of the range, so a column
            ' range also deletes rows. Excel deletes columns for a column range and shifts only
            ' the range's own cells for a partial block.
            For r As Integer = Math.Min(R2, Sheet.RowList.Count) To R1 Step -1
                Sheet.RowList.RemoveAt(r - 1)
            Next
            Sheet.Book.Changed(Me)
        End Sub

        Public Sub [Select]()
            Sheet.Book.SetSelection(Me, New Range(Sheet, R1, C1, R1, C1, RangeKind.Cells))
        End Sub

        Public Sub AutoFilter()
            ' Each call puts a new, unfiltered filter over this range. Excel's call without
            ' arguments turns an existing filter off instead.
            Sheet.Filter = New AutoFilter(Me)
        End Sub

        ''' <summary>Looks by rows from the cell after After, wrapping round so that After is looked
        ''' at last; LookAt 1 is the whole cell, 2 a part of it.</summary>
        Public Function Find(ByVal What As Object, Optional ByVal After As Object = Nothing, Optional ByVal LookIn As Object = Nothing,
                             Optional ByVal LookAt As Object = Nothing, Optional ByVal SearchOrder As Object = Nothing,
                             Optional ByVal SearchDirection As Object = Nothing, Optional ByVal MatchCase As Object = Nothing) As Range
            ' LookIn and SearchOrder are ignored, and the search always goes by rows over the
            ' shown cell texts. With no After, a forward search checks the first cell first (start
            ' -1, then index 0), whereas Excel begins after the top-left cell and looks at it
            ' last.
            With Sheet.Book
                .FindWhat = If(What Is Nothing, "", CStr(What))
                .FindLookAt = If(Given(LookAt), CInt(LookAt), 1)
                .FindMatchCase = Given(MatchCase) AndAlso CBool(MatchCase)
            End With
            Return Search(After, Not Given(SearchDirection) OrElse CInt(SearchDirection) <> XlSearchDirection.xlPrevious)
        End Function

        Public Function FindNext(Optional ByVal After As Object = Nothing) As Range
            Return Search(After, True)
        End Function

        Public Function FindPrevious(Optional ByVal After As Object = Nothing) As Range
            Return Search(After, False)
        End Function

        Private Function Search(ByVal After As Object, ByVal forward As Boolean) As Range
            Dim used As Range = Sheet.UsedRange
            Dim rr2 As Integer = Math.Min(R2, used.R2), cc2 As Integer = Math.Min(C2, used.C2)
            If rr2 < R1 OrElse cc2 < C1 Then Return Nothing
            Dim w As Integer = cc2 - C1 + 1, n As Integer = (rr2 - R1 + 1) * w
            Dim start As Integer = -1
            If Given(After) Then
                Dim a As Range = CType(After, Range)
                start = (Math.Min(Math.Max(a.R1, R1), rr2) - R1) * w + Math.Min(Math.Max(a.C1, C1), cc2) - C1
            ElseIf Not forward Then
                start = 0
            End If
            Dim what As String = Sheet.Book.FindWhat
            Dim cmp As StringComparison = If(Sheet.Book.FindMatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For k As Integer = 1 To n
                Dim idx As Integer = ((start + If(forward, k, -k)) Mod n + n) Mod n
                Dim r As Integer = R1 + idx \ w, c As Integer = C1 + idx Mod w
                Dim t As String = Worksheet.CellText(Sheet.GetCell(r, c, False))
                If If(Sheet.Book.FindLookAt = 2, t.IndexOf(what, cmp) >= 0, String.Equals(t, what, cmp)) Then
                    Return New Range(Sheet, r, c, r, c, RangeKind.Cells)
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class AutoFilter
        Friend ReadOnly Area As Range
        Private ReadOnly mFilters As New Filters

        Public ReadOnly Property Filters As Filters
            Get
                Return mFilters
            End Get
        End Property

        Friend Sub New(ByVal r As Range)
            Area = r
            If r IsNot Nothing Then
                For c As Integer = r.C1 To r.C2
                    Filters.List.Add(New Filter)
                Next
            End If
        End Sub

        ''' <summary>Hides the rows under the header that fail a filter and shows those that pass,
        ''' comparing each criterion with the cell's text in any case.</summary>
        Public Sub Apply()
            If Area Is Nothing Then Return
            Dim ws As Worksheet = Area.Sheet
            For r As Integer = Area.R1 + 1 To ws.UsedRange.R2
                Dim pass As Boolean = True
                For i As Integer = 0 To Filters.List.Count - 1
                    Dim cr As Criteria = Filters.List(i).Criteria
                    If cr.Values.Count > 0 Then
                        Dim t As String = Worksheet.CellText(ws.GetCell(r, Area.C1 + i, False)).ToUpperInvariant()
                        Dim found As Boolean = cr.Values.Exists(Function(v) v.ToUpperInvariant() = t)
                        If found <> (cr.FilterFunction = SheetFilterFunction.ssFilterFunctionInclude) Then pass = False
                    End If
                Next
                ws.SetRowHidden(r, Not pass)
            Next
        End Sub
    End Class

    Public Class Filters
        Friend ReadOnly List As New List(Of Filter)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Filter
            Get
                Return List(Index - 1)
            End Get
        End Property
    End Class

    Public Class Filter
        Private ReadOnly mCriteria As New Criteria

        Public ReadOnly Property Criteria As Criteria
            Get
                Return mCriteria
            End Get
        End Property
    End Class

    Public Class Criteria
        Friend ReadOnly Values As New List(Of String)
        Public Property FilterFunction As SheetFilterFunction = SheetFilterFunction.ssFilterFunctionInclude

        Public Property ShowAll As Boolean
            Get
                Return Values.Count = 0
            End Get
            Set(ByVal v As Boolean)
                If v Then Values.Clear()
            End Set
        End Property

        Public Sub Add(ByVal Criterion As Object)
            Values.Add(If(Criterion Is Nothing, "", Criterion.ToString()))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property
    End Class
End Namespace
