Imports System.IO
Imports System.Reflection

Public Class SheetTests
    ''' <summary>
    ''' Joins the first-column text of each unhidden row from row 2 to the end of the used range, so
    ''' the header never counts.
    ''' </summary>
    Private Shared Function Visible(ByVal ws As OWC11.Worksheet) As String
        Dim names As New List(Of String)
        For r As Integer = 2 To ws.UsedRange.Rows.Count
            If Not ws.Rows(r).Hidden Then names.Add(ws.Cells(r, 1).Text)
        Next
        Return String.Join(",", names)
    End Function

    <Fact>
    Public Sub MatchListsCommonValuesAndViewsFilterBothSheets()
        ' Names differ in case between the sheets ("bob" and "Bob", "Ann" and "ANN"), so matching
        ' is expected to ignore case and keep sheet 1's spelling.
        Dim f As frmMain = Books.Both({"Name,Amount", "Ann,1", "bob,2", "Cy,3"}, {"Client,Sum", "ANN,5", "Bob,6", "Dee,7", "Ann,8"})
        f.bMatch.PerformClick()
        Assert.Equal({"Ann", "bob"}, f.cbxValues.Items.Cast(Of String).ToArray())
        f.rbMatched.Checked = True
        Assert.Equal("Ann", Visible(f.AxSpreadsheet1.ActiveSheet))
        ' Both "ANN" and the later "Ann" stay visible in sheet 2, and the count adds the header: 2
        ' rows plus 1 make 3 of 5.
        Assert.Equal("ANN,Ann", Visible(f.AxSpreadsheet2.ActiveSheet))
        Assert.Equal("Rows:  3 of  5", f.lRows2.Text)
        f.cbxValues.SelectedIndex = 1
        Assert.Equal("bob", Visible(f.AxSpreadsheet1.ActiveSheet))
        f.rbUnmatched.Checked = True
        Assert.Equal("Cy", Visible(f.AxSpreadsheet1.ActiveSheet))
        Assert.Equal("Dee", Visible(f.AxSpreadsheet2.ActiveSheet))
        ' Only "Cy" is unmatched in sheet 1, yet the label reads 2 of 4 because the header row
        ' counts.
        Assert.Equal("Rows:  2 of  4", f.lRows1.Text)
        f.rbViewAll.Checked = True
        Assert.Equal("ANN,Bob,Dee,Ann", Visible(f.AxSpreadsheet2.ActiveSheet))
    End Sub

    <Fact>
    Public Sub TotalsCoverTheVisibleNumbersUnderTheHeader()
        Dim f As frmMain = Books.Both({"Name,Amount", "Ann,50", "Bob,20", "Cy,30", "Dee,40"}, {"A", "1"})
        Dim ws As OWC11.Worksheet = f.AxSpreadsheet1.ActiveSheet
        ' Rows 3 to 5 keep 20, 30 and 40 once row 2 (50) is hidden; the selection also spans the
        ' header and the name column, whose text is skipped, so the sum is 90 and the average 30.
        ws.Rows(2).Hidden = True
        ws.Range(ws.Cells(1, 1), ws.Cells(5, 2)).Select()
        Assert.Equal("90", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlAvg
        Assert.Equal("30", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlCount
        Assert.Equal(" 3", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlMax
        Assert.Equal("40", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlMin
        Assert.Equal("20", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlNone
        Assert.Equal("", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlAvg
        ws.Range(ws.Cells(2, 1), ws.Cells(3, 1)).Select()
        ' Column 1 of rows 2 and 3 holds only names, so no number is left and the average shows
        ' "#Div 0" rather than dividing by zero.
        Assert.Equal("#Div 0", f.lResult1.Text)
        f.cbxTotal1.SelectedIndex = mdlCommon.xlSum
        ws.Cells(2, 2).Select()
        Assert.Equal("", f.lResult1.Text)
    End Sub

    <Fact>
    Public Sub HideShowTogglesWholeColumnsAndRows()
        Dim f As frmMain = Books.Both({"Name,Amount,Note", "Ann,10,x", "Bob,20,y"}, {"A", "1"})
        Dim ws As OWC11.Worksheet = f.AxSpreadsheet1.ActiveSheet
        ws.Range(ws.Cells(1, 2), ws.Cells(1, 3)).EntireColumn.Select()
        f.bHideShow1.PerformClick()
        Assert.True(ws.Columns(2).Hidden And ws.Columns(3).Hidden)
        f.bHideShow1.PerformClick()
        Assert.False(ws.Columns(2).Hidden Or ws.Columns(3).Hidden)
        ws.Rows(3).Hidden = True
        ws.Range(ws.Cells(2, 1), ws.Cells(3, 1)).EntireRow.Select()
        f.bHideShow1.PerformClick()
        Assert.False(ws.Rows(2).Hidden Or ws.Rows(3).Hidden)
        ws.Cells(2, 2).Select()
        f.bHideShow1.PerformClick()
        Assert.False(ws.Rows(2).Hidden Or ws.Columns(2).Hidden)
    End Sub

    <Fact>
    Public Sub DeletingRowsSparesTheHiddenOnes()
        Dim f As frmMain = Books.Both({"Name", "Ann", "Bob", "Cy", "Dee"}, {"A", "1"})
        Dim ws As OWC11.Worksheet = f.AxSpreadsheet1.ActiveSheet
        ws.Rows(3).Hidden = True
        ' Of the selected rows 2 to 4, row 3 ("Bob") is hidden, so the first context-menu item
        ' deletes "Ann" and "Cy" only.
        ws.Range(ws.Cells(2, 1), ws.Cells(4, 1)).EntireRow.Select()
        f.AxSpreadsheet1.ContextMenuStrip.Items(0).PerformClick()
        Assert.Equal("Bob", ws.Cells(2, 1).Text)
        Assert.Equal("Dee", ws.Cells(3, 1).Text)
        Assert.Equal("Rows:  3 of  3", f.lRows1.Text)
    End Sub

    <Fact>
    Public Sub CtrlFFindsNextAndPrevious()
        Dim f As frmMain = Books.Both({"Name,Other", "Ann,bob", "Bob,x", "Cy,BOB"}, {"A", "1"})
        Dim ws As OWC11.Worksheet = f.AxSpreadsheet1.ActiveSheet
        ws.Cells(2, 2).Select()
        ' OnKeyUp is protected, so reflection feeds Ctrl+F to the control as if typed.
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.AxSpreadsheet1, {New KeyEventArgs(Keys.Control Or Keys.F)})
        Dim find As frmFind = Global.Reconciliation.My.MyProject.Forms.frmFind
        Assert.True(find.Visible)
        Assert.Equal("bob", find.tWhat.Text)
        find.bFind.PerformClick()
        ' The search starts after the active cell, runs along each row left to right and ignores
        ' case: "Bob" at (3,1) comes first, then Next finds "BOB" at (4,2) and Previous returns.
        Assert.Equal({3, 1}, {f.AxSpreadsheet1.ActiveCell.Row, f.AxSpreadsheet1.ActiveCell.Column})
        find.bNext.PerformClick()
        Assert.Equal({4, 2}, {f.AxSpreadsheet1.ActiveCell.Row, f.AxSpreadsheet1.ActiveCell.Column})
        find.bPrev.PerformClick()
        Assert.Equal({3, 1}, {f.AxSpreadsheet1.ActiveCell.Row, f.AxSpreadsheet1.ActiveCell.Column})
        ' With whole-cell matching off, "o" matches inside text; the next hit after (3,1) is "BOB"
        ' at (4,2).
        find.flWhole.Checked = False
        find.tWhat.Text = "o"
        find.bFind.PerformClick()
        Assert.Equal({4, 2}, {f.AxSpreadsheet1.ActiveCell.Row, f.AxSpreadsheet1.ActiveCell.Column})
        ' These are all the cells holding an "o"; once they read "x", Next and Previous are
        ' expected to leave the active cell in place.
        For Each c As OWC11.Range In {ws.Cells(1, 2), ws.Cells(2, 2), ws.Cells(3, 1), ws.Cells(4, 2)}
            c.Value = "x"
        Next
        find.bNext.PerformClick()
        find.bPrev.PerformClick()
        Assert.Equal({4, 2}, {f.AxSpreadsheet1.ActiveCell.Row, f.AxSpreadsheet1.ActiveCell.Column})
    End Sub

    <Fact>
    Public Sub PrintWritesTheVisibleRowsAndColumns()
        Dim f As frmMain = Books.Both({"Name,Amount,Note", "Ann,10,x", "Bob,20,y"}, {"A", "1"})
        f.AxSpreadsheet1.ActiveSheet.Rows(2).Hidden = True
        f.AxSpreadsheet1.ActiveSheet.Columns(3).Hidden = True
        Dim dir As String = Path.Combine(Environment.CurrentDirectory, "Printed")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        f.bPrint1.PerformClick()
        ' Hidden row 2 and hidden column 3 are left out; cells are tab-separated and, with
        ' carriage returns stripped, lines end in the line feed that vbCrLf.Substring(1) gives.
        Assert.Equal("Name" & vbTab & "Amount" & vbCrLf.Substring(1) & "Bob" & vbTab & "20",
                     File.ReadAllText(Directory.GetFiles(dir).Single()).Replace(vbCr, "").Trim())
        Directory.Delete(dir, True)
        ' A plain file now takes the folder's path, so the folder cannot be made, and printing is
        ' expected to raise one message naming it.
        File.WriteAllText(dir, "")
        f.bPrint1.PerformClick()
        File.Delete(dir)
        Assert.Contains("Printed", Ui.Messages.Single())
    End Sub

    <Fact>
    Public Sub MailPutsTheSheetWithItsHiddenRowsIntoTheOutbox()
        Dim f As frmMain = Books.Both({"Name,Amount", "Ann,10", "Bob,20"}, {"A", "1"})
        f.AxSpreadsheet1.ActiveSheet.Rows(2).Hidden = True
        Dim dir As String = Path.Combine(Environment.CurrentDirectory, "Outbox")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        With Global.Reconciliation.My.MyProject.Forms.frmEMail
            .eTo.Text = "ann@example.com" : .eSubj.Text = "Sheet" : .eBody.Text = ""
        End With
        mdlCommon.MailSheet(f.AxSpreadsheet1, f.AxSession1, f.AxMsg1)
        Assert.Contains("Outbox", Ui.Messages.Last())
        Dim eml As String = File.ReadAllText(Directory.GetFiles(dir).Single())
        Assert.Contains("To: ann@example.com", eml)
        Assert.Contains("Subject: Sheet", eml)
        Assert.Contains("Spreadsheet.xls", eml)
        Using fs As New FileStream(mdlCommon.xlTempFileXLS, FileMode.Open, FileAccess.Read)
            ' The temporary .xls made for the mail keeps row 2 hidden, which reads back as a
            ' zero-height row.
            Assert.True(New NPOI.HSSF.UserModel.HSSFWorkbook(fs).GetSheetAt(0).GetRow(1).ZeroHeight)
        End Using
        ' An invalid recipient is expected to stop the send, leaving only the earlier file in the
        ' Outbox.
        Global.Reconciliation.My.MyProject.Forms.frmEMail.eTo.Text = "not an address"
        mdlCommon.MailSheet(f.AxSpreadsheet1, f.AxSession1, f.AxMsg1)
        Assert.Single(Directory.GetFiles(dir))
    End Sub
End Class
