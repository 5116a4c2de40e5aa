Imports System.IO

Public Class WorkbookTests
    <Fact>
    Public Sub OpenShowsColumnsAndRows()
        ' The header row fills the column list, and the row label counts it: 3 of 3.
        Dim f As frmMain = Books.Load1(Ui.Main(), Books.Make("open.xlsx", {"Name,Amount", "Ann,10", "Bob,20"}))
        Assert.Equal({"Name", "Amount"}, f.cbxCol1.Items.Cast(Of String).ToArray())
        Assert.Equal("Rows:  3 of  3", f.lRows1.Text)
        Assert.Equal("Ann", f.AxSpreadsheet1.ActiveSheet.Cells(2, 1).Text)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub OpenOfAFileThatIsNoWorkbookReportsIt()
        Dim bad As String = Path.Combine(Path.GetTempPath(), "recon-tests", "bad.xls")
        Directory.CreateDirectory(Path.GetDirectoryName(bad))
        File.WriteAllText(bad, "not a workbook")
        ' Plain text under an .xls name is expected to raise one "Error opening file" message and
        ' leave the row label empty.
        Dim f As frmMain = Books.Load1(Ui.Main(), bad)
        Assert.StartsWith("Error opening file:", Ui.Messages.Single())
        Assert.Equal("", f.lRows1.Text)
    End Sub

    <Fact>
    Public Sub TextColumnsBecomeGeneralWhenTheUserAgrees()
        ' The "'" makes these cells text formatted "@"; the prompt answered Yes turns them into
        ' the number 12 with the format cleared.
        Dim f As frmMain = Books.Load1(Ui.Main(), Books.Make("text.xls", {"Id,Name", "'12,Ann", "'7,Bob"}))
        Assert.Contains("TEXT format", Ui.Messages.Single())
        Assert.Equal(12.0, f.AxSpreadsheet1.ActiveSheet.Cells(2, 1).Value)
        Assert.Equal("", f.AxSpreadsheet1.ActiveSheet.Cells(2, 1).NumberFormat)
    End Sub

    <Fact>
    Public Sub TextColumnsStayWhenTheUserRefuses()
        Dim f As frmMain = Ui.Main()
        ' Set after Main, which resets the answer to Yes; with No the cell keeps the text "12" and
        ' its "@" format.
        Ui.Answer = DialogResult.No
        Books.Load1(f, Books.Make("text-no.xls", {"Id,Name", "'12,Ann"}))
        Assert.Equal("12", f.AxSpreadsheet1.ActiveSheet.Cells(2, 1).Value)
        Assert.Equal("@", f.AxSpreadsheet1.ActiveSheet.Cells(2, 1).NumberFormat)
    End Sub

    <Fact>
    Public Sub SwitchingSheetRefillsColumnsAndClearsMatches()
        ' Activating the second sheet refills the column list from its header, empties the match
        ' list and falls back to View All.
        Dim f As frmMain = Books.Load1(Ui.Main(), Books.Make("two.xls", {"Name,Amount", "Ann,1"}, {"Code,City,Zip", "A,Rome,1", "B,Oslo,2"}))
        f.cbxValues.Items.Add("Ann")
        f.rbMatched.Checked = True
        f.AxSpreadsheet1.Worksheets(2).Activate()
        Assert.Equal({"Code", "City", "Zip"}, f.cbxCol1.Items.Cast(Of String).ToArray())
        Assert.Equal(0, f.cbxValues.Items.Count)
        Assert.True(f.rbViewAll.Checked)
        Assert.Equal("Rows:  3 of  3", f.lRows1.Text)
    End Sub

    <Fact>
    Public Sub EditMarksUnsavedAndSaveKeepsTheFormat()
        Dim file As String = Books.Make("save.xls", {"Name,Amount,Code", "Ann,10,'007"})
        Dim f As frmMain = Ui.Main()
        ' Answering No keeps "007" as text, so the save can be checked for its format.
        Ui.Answer = DialogResult.No
        Books.Load1(f, file)
        f.AxSpreadsheet1.ActiveSheet.Cells(2, 2).Select()
        ' Typing 9 marks the workbook changed; on Close the program asks, and No keeps the window
        ' open.
        ToolTests.Invoke(f.AxSpreadsheet1, "OnKeyPress", New KeyPressEventArgs("9"c))
        f.bSave1.Focus()
        f.Close()
        Assert.True(f.Visible)
        Assert.Contains("Continue without saving it?", Ui.Messages.Last())
        Ui.Answer = DialogResult.Yes
        ' Saving writes back to the opened .xls, keeping the sheet name, the typed 9 and the text
        ' "007" with format "@".
        f.bSave1.PerformClick()
        Assert.Equal("The workbook has been saved", Ui.Messages.Last())
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
            Assert.Equal("Sheet1", wb.GetSheetName(0))
            Assert.Equal(9.0, wb.GetSheetAt(0).GetRow(1).GetCell(1).NumericCellValue)
            Assert.Equal("007", wb.GetSheetAt(0).GetRow(1).GetCell(2).StringCellValue)
            Assert.Equal("@", wb.GetSheetAt(0).GetRow(1).GetCell(2).CellStyle.GetDataFormatString())
        End Using
        Dim file2 As String = Books.Make("save2.xlsx", {"Name", "Bob"})
        Ui.OpenFile = file2
        f.bLoad2.PerformClick()
        ' Sheet 2 is saved back to its .xlsx the same way.
        f.AxSpreadsheet2.ActiveSheet.Cells(2, 1).Value = "Cy"
        f.bSave2.PerformClick()
        Using fs As New FileStream(file2, FileMode.Open, FileAccess.Read)
            Assert.Equal("Cy", New NPOI.XSSF.UserModel.XSSFWorkbook(fs).GetSheetAt(0).GetRow(1).GetCell(0).StringCellValue)
        End Using
        Dim bad As String = Path.Combine(Path.GetTempPath(), "recon-tests", "notabook.xls")
        IO.File.WriteAllText(bad, "not a workbook")
        Ui.OpenFile = bad
        ' After a load that fails, saving is expected to report an error and leave that file's
        ' text untouched.
        f.bLoad2.PerformClick()
        f.bSave2.PerformClick()
        Assert.StartsWith("Error saving file", Ui.Messages.Last())
        Assert.Equal("not a workbook", IO.File.ReadAllText(bad))
        Assert.False(IO.File.Exists(Path.ChangeExtension(file2, ".xml")))
        Ui.Messages.Clear()
        ' Loading save.xls left an .xml file beside it; closing is expected to remove it without a
        ' message, leaving none beside either workbook.
        Assert.True(IO.File.Exists(Path.ChangeExtension(file, ".xml")))
        f.Close()
        Assert.Empty(Ui.Messages)
        Assert.False(IO.File.Exists(Path.ChangeExtension(file, ".xml")) Or IO.File.Exists(Path.ChangeExtension(file2, ".xml")))
    End Sub
End Class
