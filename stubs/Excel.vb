' Stand-in for Microsoft Excel, which can't be had here. CreateObject("Excel.Application") finds
' the class below by its ProgId. It opens and saves .xls and .xlsx through the NPOI package and
' XML Spreadsheet 2003 through XmlSpreadsheet, on the workbook store of the OWC11 stand-in; its
' PrintOut stands in for a printer (Worksheet.PrintOut).
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel
Imports OWC11

Namespace Excel

    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        Public Const xlWorkbookNormal As Integer = -4143
        Public Const xlOpenXMLWorkbook As Integer = 51
        Public Const xlXMLSpreadsheet As Integer = 46

        Private ReadOnly mBooks As New Workbooks

        ''' <summary>
        ''' Always "11.0" in this stub, whereas Excel reports the version that is actually
        ''' installed.
        ''' </summary>
        Public ReadOnly Property Version As String
            Get
                Return "11.0"
            End Get
        End Property

        ''' <summary>
        ''' Stored but read nowhere, so no prompt is ever shown or suppressed, unlike Excel, where
        ''' False suppresses its alerts.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mBooks
            End Get
        End Property

        ''' <summary>
        ''' Both this property and ActiveSheet take the most recently opened workbook, not the
        ''' active one. With no workbook open, the index falls to -1 and throws, where Excel's
        ''' ActiveSheet gives Nothing.
        ''' </summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return mBooks(mBooks.Count).Book.Worksheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As OWC11.Worksheet
            Get
                Return mBooks(mBooks.Count).Book.ActiveSheet
            End Get
        End Property

        ''' <summary>
        ''' Only forgets the open workbooks, without saving them or prompting as Excel can.
        ''' </summary>
        Public Sub Quit()
            mBooks.List.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly List As New List(Of Workbook)

        ''' <summary>
        ''' Takes only a 1-based number. A workbook name, which Excel also accepts, fails the CInt
        ''' conversion.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Opens an XML Spreadsheet, .xls or .xlsx file; anything else throws.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim wb As New Workbook With {.FullName = Filename}
            Dim head As String
            Using f As New StreamReader(Filename)
                head = f.ReadLine()
            End Using
            If head IsNot Nothing AndAlso head.TrimStart().StartsWith("<") Then
                wb.Book = XmlSpreadsheet.Read(Filename)
                wb.FileFormat = Application.xlXMLSpreadsheet
            Else
                Using fs As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                    Dim xw As IWorkbook = WorkbookFactory.Create(fs)
                    wb.FileFormat = If(TypeOf xw Is NPOI.HSSF.UserModel.HSSFWorkbook, Application.xlWorkbookNormal, Application.xlOpenXMLWorkbook)
                    wb.Book = FromNpoi(xw)
                End Using
            End If
            List.Add(wb)
            Return wb
        End Function

        Private Shared Function FromNpoi(ByVal xw As IWorkbook) As OWC11.Workbook
            Dim book As New OWC11.Workbook(False)
            For i As Integer = 0 To xw.NumberOfSheets - 1
                Dim sh As ISheet = xw.GetSheetAt(i)
                Dim ws As OWC11.Worksheet = book.Worksheets.Insert(i, sh.SheetName)
                Dim lastCol As Integer = 0
                For r As Integer = sh.FirstRowNum To sh.LastRowNum
                    Dim row As IRow = sh.GetRow(r)
                    If row Is Nothing Then Continue For
                    If row.ZeroHeight Then ws.SetRowHidden(r + 1, True)
                    For Each c As ICell In row.Cells
                        Dim cl As Cell = ws.GetCell(r + 1, c.ColumnIndex + 1, True)
                        cl.NumberFormat = c.CellStyle.GetDataFormatString()
                        If cl.NumberFormat = "General" Then cl.NumberFormat = ""
                        Select Case c.CellStyle.Alignment
                            Case HorizontalAlignment.Right : cl.HorizontalAlignment = -4152
                            Case HorizontalAlignment.Left : cl.HorizontalAlignment = -4131
                            Case HorizontalAlignment.Center : cl.HorizontalAlignment = -4108
                        End Select
                        ' Formula cells keep only their cached result. The formula itself is lost
                        ' on load, and so on any later save, unlike Excel.
                        Dim t As CellType = If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
                        Select Case t
                            Case CellType.Numeric
                                cl.Value = If(DateUtil.IsCellDateFormatted(c), CObj(c.DateCellValue), CObj(c.NumericCellValue))
                            Case CellType.String : cl.Value = c.StringCellValue
                            Case CellType.Boolean : cl.Value = c.BooleanCellValue
                        End Select
                        lastCol = Math.Max(lastCol, c.ColumnIndex + 1)
                    Next
                Next
                For c As Integer = 1 To lastCol
                    If sh.IsColumnHidden(c - 1) Then ws.HiddenCols.Add(c)
                    If sh.GetColumnWidth(c - 1) <> sh.DefaultColumnWidth * 256 Then ws.Widths(c) = sh.GetColumnWidth(c - 1) / 256.0
                Next
            Next
            If xw.NumberOfSheets > 0 Then book.mActive = book.Worksheets(xw.ActiveSheetIndex + 1)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend Book As OWC11.Workbook
        Public Property FullName As String
        Public Property FileFormat As Integer

        Public Sub Save()
            SaveAs(FullName, FileFormat)
        End Sub

        ''' <summary>Writes the workbook as XML Spreadsheet (46), .xls (-4143) or .xlsx (51); refuses any other format.</summary>
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
            Dim fmt As Integer = If(FileFormat Is Nothing, Me.FileFormat, CInt(FileFormat))
            If fmt <> Application.xlXMLSpreadsheet AndAlso fmt <> Application.xlWorkbookNormal AndAlso fmt <> Application.xlOpenXMLWorkbook Then
                Throw New ArgumentException("SaveAs method of Workbook class failed: file format " & fmt)
            End If
            If fmt = Application.xlXMLSpreadsheet Then
                XmlSpreadsheet.Write(Book, Filename)
            Else
                Dim xw As IWorkbook
                If fmt = Application.xlWorkbookNormal Then xw = New NPOI.HSSF.UserModel.HSSFWorkbook Else xw = New NPOI.XSSF.UserModel.XSSFWorkbook
                ToNpoi(xw)
                Using fs As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                    xw.Write(fs)
                End Using
            End If
            FullName = Filename : Me.FileFormat = fmt
        End Sub

        Private Sub ToNpoi(ByVal xw As IWorkbook)
            Dim styles As New Dictionary(Of String, ICellStyle)
            For Each ws As OWC11.Worksheet In Book.Worksheets.List
                Dim sh As ISheet = xw.CreateSheet(ws.Name)
                For r As Integer = 1 To ws.RowList.Count
                    Dim rd As RowData = ws.RowList(r - 1)
                    If Not rd.Hidden AndAlso rd.Cells.Count = 0 Then Continue For
                    Dim row As IRow = sh.CreateRow(r - 1)
                    row.ZeroHeight = rd.Hidden
                    For Each kv As KeyValuePair(Of Integer, Cell) In rd.Cells
                        Dim c As ICell = row.CreateCell(kv.Key - 1)
                        Dim cl As Cell = kv.Value
                        Dim key As String = cl.NumberFormat & "|" & cl.HorizontalAlignment
                        If key <> "|0" Then
                            Dim st As ICellStyle = Nothing
                            If Not styles.TryGetValue(key, st) Then
                                st = xw.CreateCellStyle()
                                If cl.NumberFormat <> "" Then st.DataFormat = xw.CreateDataFormat().GetFormat(cl.NumberFormat)
                                Select Case cl.HorizontalAlignment
                                    Case -4152 : st.Alignment = HorizontalAlignment.Right
                                    Case -4131 : st.Alignment = HorizontalAlignment.Left
                                    Case -4108 : st.Alignment = HorizontalAlignment.Center
                                End Select
                                styles(key) = st
                            End If
                            c.CellStyle = st
                        End If
                        If TypeOf cl.Value Is String Then
                            c.SetCellValue(CStr(cl.Value))
                        ElseIf TypeOf cl.Value Is Boolean Then
                            c.SetCellValue(CBool(cl.Value))
                        ElseIf TypeOf cl.Value Is DateTime Then
                            c.SetCellValue(CDate(cl.Value))
                        ElseIf cl.Value IsNot Nothing Then
                            c.SetCellValue(Convert.ToDouble(cl.Value))
                        End If
                    Next
                Next
                For Each c As Integer In ws.HiddenCols
                    sh.SetColumnHidden(c - 1, True)
                Next
                For Each kv As KeyValuePair(Of Integer, Double) In ws.Widths
                    sh.SetColumnWidth(kv.Key - 1, CInt(Math.Min(255, kv.Value) * 256))
                Next
            Next
            xw.SetActiveSheet(Math.Max(0, Book.Worksheets.List.IndexOf(Book.ActiveSheet)))
        End Sub
    End Class
End Namespace
