Imports System.IO
Imports System.Reflection

Public Class ToolTests
    ''' <summary>
    ''' Joins row r's text across the used columns with "|", so a whole row compares as one string.
    ''' </summary>
    Private Shared Function Row(ByVal ws As OWC11.Worksheet, ByVal r As Integer) As String
        Dim cells As New List(Of String)
        For c As Integer = 1 To ws.UsedRange.Columns.Count
            cells.Add(ws.Cells(r, c).Text)
        Next
        Return String.Join("|", cells)
    End Function

    ''' <summary>
    ''' Calls a protected Control method by name through reflection, letting tests feed key, paint
    ''' and click events straight to a control.
    ''' </summary>
    Friend Shared Sub Invoke(ByVal target As Control, ByVal method As String, ByVal arg As Object)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {arg})
    End Sub

    <Fact>
    Public Sub PivotTableTotalsBothSheetsAndDrillsDown()
        Dim f As frmMain = Books.Both({"Ref,Amount", "A,10", "B,5", "A,15"}, {"Ref,Paid", "a,20", "C,3"})
        f.bPivot.PerformClick()
        Dim p As frmPivotWiz = Global.Reconciliation.My.MyProject.Forms.frmPivotWiz
        p.cbxValue1.SelectedIndex = 1 : p.cbxValue2.SelectedIndex = 1
        p.flDifference.Checked = True : p.flPercentage.Checked = True : p.flComment.Checked = True
        p.bBuild.PerformClick()
        Dim ws As OWC11.Worksheet = p.AxSpreadsheet1.ActiveSheet
        Assert.Equal("Pivot Table", ws.Name)
        Assert.Equal(1, p.AxSpreadsheet1.Sheets.Count)
        Assert.Equal("Ref|Amount|Paid|DIFFERENCE|PERCENTAGE|COMMENT", Row(ws, 1))
        ' Refs match ignoring case: A totals 10+15 = 25 against 20, giving 20 − 25 = −5, 20/25 =
        ' 80% and "Underpaid".
        Assert.Equal("A|25|20|-5|80%|Underpaid", Row(ws, 2))
        Assert.Equal("B|5|N/A|N/A|N/A|Reference Not Found", Row(ws, 3))
        ws.Cells(2, 2).Select()
        ' Typing 9 and pressing Enter in the result is expected to leave 25, so the built table
        ' can't be edited that way.
        Invoke(p.AxSpreadsheet1, "OnKeyPress", New KeyPressEventArgs("9"c))
        Invoke(p.AxSpreadsheet1, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("25", ws.Cells(2, 2).Text)
        ' Double-clicking row A drills down: the match list holds just "A" and each sheet shows
        ' only its A rows plus the header, with B's row hidden.
        Invoke(p.AxSpreadsheet1, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal({"A"}, f.cbxValues.Items.Cast(Of String).ToArray())
        Assert.Equal("Rows:  3 of  4", f.lRows1.Text)
        Assert.Equal("Rows:  2 of  3", f.lRows2.Text)
        Assert.True(f.AxSpreadsheet1.ActiveSheet.Rows(3).Hidden)
    End Sub

    <Fact>
    Public Sub PivotTableFiltersByValueListsAndStopsOnInvalidNumbers()
        ' B's amount "x" is no number; with the error option the build stops with a message and no
        ' table.
        Dim f As frmMain = Books.Both({"Ref,Amount", "A,10", "B,x", "A,15"}, {"Ref,Paid", "A,20"})
        f.bPivot.PerformClick()
        Dim p As frmPivotWiz = Global.Reconciliation.My.MyProject.Forms.frmPivotWiz
        p.cbxValue1.SelectedIndex = 1 : p.cbxValue2.SelectedIndex = 1
        p.rbError.Checked = True
        p.bBuild.PerformClick()
        Assert.Contains("Invalid Numeric Value", Ui.Messages.Last())
        Assert.Equal("", p.AxSpreadsheet1.ActiveSheet.Cells(2, 1).Text)
        p.tc1.SelectedIndex = 0
        p.rbIgnore.Checked = True
        p.bBuild.PerformClick()
        Assert.Equal("B|0|N/A|N/A|N/A|Reference Not Found", Row(p.AxSpreadsheet1.ActiveSheet, 3))
        p.tc1.SelectedIndex = 0
        ' Unticking B in filter 1's value list keeps only A; function 1 counts rows instead of
        ' summing, so A gives 2 against 1, −1 and 1/2 = 50%.
        p.cbxFilter1.SelectedIndex = 0
        p.lbValues1.SetItemChecked(p.lbValues1.Items.IndexOf("B"), False)
        p.cbxFunction.SelectedIndex = 1
        p.bBuild.PerformClick()
        Dim ws As OWC11.Worksheet = p.AxSpreadsheet1.ActiveSheet
        Assert.Equal("A|2|1|-1|50%|Underpaid", Row(ws, 2))
        Assert.Equal("", ws.Cells(3, 1).Text)
    End Sub

    <Fact>
    Public Sub ToolsNeedColumnsAndExcludeEachOther()
        Dim f As frmMain = Ui.Main()
        f.bPivot.PerformClick()
        Assert.Equal("Spreadsheet 1: no columns found", Ui.Messages.Last())
        f = Books.Both({"Ref", "A"}, {"Ref", "A"})
        f.bNames.PerformClick()
        ' While the Names Matching tool is open the Pivot Table Builder refuses to start.
        f.bPivot.PerformClick()
        Assert.Equal("Close the Names Matching Tool before using the Pivot Table Builder", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub NamesMatchingFindsSimilarNamesAndReplacesThem()
        Dim f As frmMain = Books.Both({"Client", "Smith Ltd", "Jones", "Smith Ltd"}, {"Name", "SMITH LTD.", "Mr Smith", "Brown", "Jonson"})
        f.bNames.PerformClick()
        Dim n As frmNames = Global.Reconciliation.My.MyProject.Forms.frmNames
        Application.DoEvents()
        ' The first grid lists sheet 1's names once each, sorted, dropping the repeated "Smith
        ' Ltd".
        Assert.Equal({"Jones", "Smith Ltd"}, n.dbg1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
        n.dbg1.CurrentCell = n.dbg1.Rows(1).Cells(1)
        n.bFind.PerformClick()
        ' Find on "Smith Ltd" lists sheet 2's close names, leaving out "Brown" and "Jonson".
        Assert.Equal({"SMITH LTD.", "Mr Smith"}, n.dbg2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
        n.bSetEtalon1.PerformClick()
        Assert.Equal("Smith Ltd", n.tMainValue.Text)
        n.tMainValue.Text = "Smith Limited"
        Invoke(n, "OnPaint", New PaintEventArgs(n.CreateGraphics(), n.ClientRectangle))
        n.dbg2.CurrentCell = n.dbg2.Rows(0).Cells(1)
        n.bReplace2.PerformClick()
        ' Clearing the second row's column 2 leaves "Mr Smith" as it was on update, while the
        ' first, replaced row writes "Smith Limited" into sheet 2.
        n.dbg2.Rows(1).Cells(2).Value = DBNull.Value
        n.bUpdate2.PerformClick()
        Assert.Equal("Smith Limited", f.AxSpreadsheet2.ActiveSheet.Cells(2, 1).Text)
        Assert.Equal("Mr Smith", f.AxSpreadsheet2.ActiveSheet.Cells(3, 1).Text)
        n.bUpdate1.PerformClick()
        ' Nothing was replaced on the sheet 1 side, so its update has nothing to write.
        Assert.Equal("No data to update", Ui.Messages.Last())
    End Sub
End Class
