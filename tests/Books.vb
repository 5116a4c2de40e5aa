Imports System.IO
Imports NPOI.SS.UserModel

''' <summary>Makes the workbooks that the tests open: one sheet per array of rows; a cell that
''' reads as a number is written as one, and one that starts with "'" as text formatted "@".</summary>
Public Module Books
    Public Function Make(ByVal name As String, ParamArray sheets()() As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "recon-tests")
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, name)
        Dim wb As IWorkbook = If(name.EndsWith(".xlsx"), CType(New NPOI.XSSF.UserModel.XSSFWorkbook, IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim textStyle As ICellStyle = wb.CreateCellStyle()
        textStyle.DataFormat = wb.CreateDataFormat().GetFormat("@")
        For s As Integer = 0 To sheets.Length - 1
            Dim sh As ISheet = wb.CreateSheet("Sheet" & (s + 1))
            Dim rows() As String = sheets(s)
            For r As Integer = 0 To rows.Length - 1
                Dim cells() As String = rows(r).Split(","c)
                For c As Integer = 0 To cells.Length - 1
                    Dim cell As ICell = If(sh.GetRow(r), sh.CreateRow(r)).CreateCell(c)
                    Dim d As Double
                    If cells(c).StartsWith("'") Then
                        cell.SetCellValue(cells(c).Substring(1)) : cell.CellStyle = textStyle
                    ElseIf Double.TryParse(cells(c), d) Then
                        cell.SetCellValue(d)
                    ElseIf cells(c) <> "" Then
                        cell.SetCellValue(cells(c))
                    End If
                Next
            Next
        Next
        Using fs As New FileStream(file, FileMode.Create)
            wb.Write(fs)
        End Using
        Return file
    End Function

    ''' <summary>Opens a file into sheet 1 through the Open button and the file dialog.</summary>
    Public Function Load1(ByVal f As frmMain, ByVal file As String) As frmMain
        Ui.OpenFile = file
        f.bLoad1.PerformClick()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>A fresh main window with one workbook in each sheet.</summary>
    Public Function Both(ByVal rows1() As String, ByVal rows2() As String) As frmMain
        Dim f As frmMain = Load1(Ui.Main(), Make("one.xls", rows1))
        Ui.OpenFile = Make("two.xlsx", rows2)
        f.bLoad2.PerformClick()
        Application.DoEvents()
        Return f
    End Function
End Module
