' Lists the distinct visible values of a chosen column in the first spreadsheet control in grid
' dbg1. On request it lists values from a chosen column of the second sheet that StrCompare rates
' close to a picked value, in dbg2. Text box tMainValue holds a working value that can be copied
' into either grid's "Replace with" column. The update buttons gather the filled pairs with
' BuildValuesToUpdate, pass them to ReplaceValueList for that sheet and refill the grids. xls1
' must be set before the form loads, because Load selects a column and so runs FillGrid1.
Imports System.Data
Imports OWC11

Public Class frmNames

    Public xls1 As AxOWC11.AxSpreadsheet
    Public xls2 As AxOWC11.AxSpreadsheet
    ''' <summary>
    ''' Indexed by column number 1 to 256; index 0 stays unused. Load creates entries 1 to the item
    ''' count of frmMain.cbxCol1, and a count above 256 raises an index error.
    ''' </summary>
    Private ValList1(0 To 256) As Collection
    ''' <summary>
    ''' Counter that gives each distinct grid-1 value an id in column 0. FillGrid2 reuses that id as
    ''' the group of its rows.
    ''' </summary>
    Private MaxGroupID As Integer
    ''' <summary>
    ''' Stops at the first dbg2 row whose column-1 text, trimmed, equals the trimmed argument.
    ''' bResult means "not yet found" and is negated on return. Null or empty input returns False.
    ''' </summary>
    Private Function InList2(ByVal What As String) As Boolean
        If (String.IsNullOrEmpty(What)) Then Return (False)

        Dim bResult As Boolean = True
        Dim iCount As Integer = 0
        Dim iMax As Integer = dbg2.RowCount
        Dim sTemp = What.Trim()
        Do While (iCount < iMax) And bResult = True
            If (dbg2.Rows(iCount).Cells(1).Value.Trim = sTemp) Then bResult = False
            iCount += 1
        Loop
        InList2 = Not (bResult)
    End Function
    ''' <summary>
    ''' Packs rows with a non-blank "Replace with" cell from index 0. The key is trimmed and
    ''' uppercased, and the replacement is trimmed. Example: rows ("abc","X"), ("def",""), ("ghi","
    ''' Y ") give ("ABC","X"), ("GHI","Y") and return 2. Vals needs at least RowCount rows.
    ''' </summary>
    Private Function BuildValuesToUpdate(ByVal dbg As DataGridView, ByRef Vals As String(,)) As Integer
        Dim iCount As Integer = 0
        For iRow As Integer = 0 To dbg.RowCount - 1
            If (Not String.IsNullOrEmpty(dbg.Rows(iRow).Cells(2).Value.ToString().Trim())) Then
                ' There is a value to replace
                Vals(iCount, 0) = dbg.Rows(iRow).Cells(1).Value.Trim().ToUpper()
                Vals(iCount, 1) = dbg.Rows(iRow).Cells(2).Value.Trim()
                iCount += 1
            End If
        Next
        BuildValuesToUpdate = iCount
    End Function
    Private Sub frmNames_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the same range of collections that Load created.
        For i As Integer = 1 To cbxCol1.Items.Count
            ValList1(i).Clear()
            ValList1(i) = Nothing
        Next
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Column 0 of both grids is hidden and holds the group id.
    ''' </summary>
    Private Sub frmNames_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With dbg1
            .DataSource = rs1
            .Columns(0).Visible = False

            .Columns(1).HeaderCell.Value = "Spreadsheet 1 Value"
            .Columns(1).ReadOnly = True
            .Columns(2).HeaderCell.Value = "Replace with"
            .Refresh()
        End With
        With dbg2
            .DataSource = rs2
            .Columns(0).Visible = False

            .Columns(1).HeaderCell.Value = "Spreadsheet 2 Values"
            .Columns(1).ReadOnly = True

            .Columns(2).HeaderCell.Value = "Replace with"
            .Refresh()
        End With

        ' Fill the combos
        With frmMain.cbxCol1
            For i As Integer = 0 To .Items.Count - 1
                cbxCol1.Items.Add(.Items(i))
                ' Created before SelectedIndex is set below, since that raises
                ' SelectedIndexChanged and FillGrid1 clears ValList1 at the selected column.
                ValList1(i + 1) = New Collection
            Next
        End With
        If (cbxCol1.Items.Count > 0) Then
            cbxCol1.SelectedIndex = 0
        End If


        With frmMain.cbxCol2
            For i As Integer = 0 To .Items.Count - 1
                cbxCol2.Items.Add(.Items(i))
            Next
        End With
        If (cbxCol2.Items.Count > 0) Then
            cbxCol2.SelectedIndex = 0
        End If

        MaxGroupID = 0
    End Sub
    Private Sub frmNames_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Both grids keep the form width less 164 pixels. dbg1 gets the height left after dbg2,
        ' the text box and 28 pixels.
        dbg1.Width = Me.Width - 164
        dbg1.Height = Me.ClientRectangle.Height - dbg2.Height - dbg1.Top - tMainValue.Height - 28
        dbg2.Width = Me.Width - 164
        tMainValue.Top = dbg1.Top + dbg1.Height + 8
        lSelectedValue.Top = tMainValue.Top + 3

        ' Each visible column gets half of dbg1's width less 24, e.g. width 624 gives 300. dbg2
        ' reuses it because both grids share one width.
        Dim i As Integer = (dbg1.Width - 24) / 2
        dbg1.Columns(1).Width = i
        dbg1.Columns(2).Width = i
        dbg2.Columns(1).Width = i
        dbg2.Columns(2).Width = i

        ' Only an empty box is filled. Fails when grid 1 has no current row, and the text is then
        ' left unchanged.
        Try
            If tMainValue.Text = "" Then tMainValue.Text = dbg1.CurrentRow.Cells(1).Value
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads the selected column of xls1's active sheet from row 2 on, so row 1 is skipped. It
    ''' skips hidden rows and adds each new cell text once to rs1 under a fresh id with an empty
    ''' replacement.
    ''' </summary>
    Private Sub FillGrid1()
        Dim oChecked As CChecked
        Dim s As String
        If cbxCol1.SelectedIndex < 0 Then Exit Sub

        Dim iColIndex As Integer = cbxCol1.SelectedIndex + 1
        ValList1(iColIndex).Clear()
        rs1.Clear()
        ' rs2 is emptied too, since its rows carry group ids from the previous fill.
        rs2.Clear()

        MaxGroupID = 0
        ' Maximum equals the row count, so assigning i up to that count stays in range.
        ProgressBar1.Maximum = xls1.ActiveSheet.UsedRange.Rows.Count
        ProgressBar1.Visible = True
        For i As Integer = 2 To xls1.ActiveSheet.UsedRange.Rows.Count
            ProgressBar1.Value = i
            If Not xls1.ActiveSheet.Rows(i).Hidden Then
                s = xls1.ActiveSheet.Cells(i, iColIndex).Text
                Dim sVal As String = s
                ' Blank cells share the key "<EMPTY>", while the row still shows the empty text.
                If (sVal = "") Then sVal = "<EMPTY>"

                ' Collection keys compare without case, so "Smith" and "SMITH" form one group,
                ' showing the first text seen.
                If Not (ValList1(iColIndex).Contains(sVal)) Then
                    oChecked = New CChecked
                    oChecked.checked = True
                    oChecked.val = s
                    ValList1(iColIndex).Add(oChecked, sVal)
                    MaxGroupID += 1
                    Dim dr As DataRow = rs1.Rows.Add
                    dr(0) = MaxGroupID
                    dr(1) = s
                    dr(2) = ""
                End If
            End If
        Next
        ' The grid shows the table through its default view, so this orders grid 1 by value.
        rs1.DefaultView.Sort = "s_value Asc"
        dbg1.Refresh()
        ProgressBar1.Visible = False
    End Sub


    ''' <summary>
    ''' Lists xls2 values near sWhat, tagged with iGroupID, then puts sWhat in the text box. It
    ''' exits when no column is selected (index -1 gives 0) or the sheet has only a header row.
    ''' </summary>
    Private Sub FillGrid2(ByVal iGroupID As Integer, ByVal sWhat As String)
        Dim s As String
        Dim iColIndex As Integer = cbxCol2.SelectedIndex + 1
        Dim iRowCount As Integer = xls2.ActiveSheet.UsedRange.Rows.Count

        If iColIndex < 1 Or iRowCount < 2 Then Exit Sub

        ProgressBar1.Maximum = iRowCount
        ProgressBar1.Visible = True
        rs2.Clear()
        For i As Integer = 2 To iRowCount

            ProgressBar1.Value = i
            If Not xls2.ActiveSheet.Rows(i).Hidden Then
                s = xls2.ActiveSheet.Cells(i, iColIndex).Text
                ' Only values scoring below cmpDifferent are kept, so cmpNear is listed and
                ' cmpDifferent is not. Trimmed duplicates are added once.
                If (StrCompare(sWhat, s) < cmpDifferent AndAlso Not (InList2(s))) Then
                    Dim dr As DataRow = rs2.Rows.Add
                    dr(0) = iGroupID
                    dr(1) = s
                    dr(2) = ""
                End If
            End If
        Next
        ProgressBar1.Visible = False
        tMainValue.Text = sWhat
    End Sub

    Private Sub cbxCol1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCol1.SelectedIndexChanged
        FillGrid1()
    End Sub

    Private Sub bFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFind.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        ' Cell 0 carries the group id and cell 1 the value to match.
        FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
    End Sub

    Private Sub bSetEtalon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSetEtalon1.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        tMainValue.Text = dbg1.CurrentRow.Cells(1).Value
    End Sub

    Private Sub bReplace1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bReplace1.Click
        If dbg1.CurrentRow Is Nothing Then Exit Sub
        dbg1.CurrentRow.Cells(2).Value = tMainValue.Text
    End Sub

    Private Sub bUpdate1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUpdate1.Click
        If cbxCol1.SelectedIndex < 0 Then Exit Sub

        ' Sized to every grid row, the most BuildValuesToUpdate can fill.
        Dim sBuffer(0 To dbg1.RowCount - 1, 0 To 1) As String
        Dim iCountAll As Integer = BuildValuesToUpdate(dbg1, sBuffer)
        If (iCountAll = 0) Then
            MsgBox("No data to update")
            Exit Sub
        End If
        ' Any answer but Yes leaves the sheet untouched.
        If MsgBox("All data in both grids in the current window will be updated." & vbCrLf & vbCrLf & _
                  "Do you want to countinue?", vbYesNo, "Replace Names") <> vbYes Then Exit Sub

        ReplaceValueList(xls1, cbxCol1.SelectedIndex + 1, iCountAll, sBuffer)
        ' Both grids are rebuilt because sheet 1's values changed. Grid 2 is then matched against
        ' whichever row is current after the refill.
        FillGrid1()
        If Not (dbg1.CurrentRow Is Nothing) Then
            FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
        End If
    End Sub

    Private Sub bSetEtalon2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSetEtalon2.Click
        If dbg2.CurrentRow Is Nothing Then Exit Sub
        tMainValue.Text = dbg2.CurrentRow.Cells(1).Value
    End Sub

    Private Sub bReplace2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bReplace2.Click
        If dbg2.CurrentRow Is Nothing Then Exit Sub
        dbg2.CurrentRow.Cells(2).Value = tMainValue.Text
    End Sub

    Private Sub bUpdate2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUpdate2.Click
        If cbxCol2.SelectedIndex < 0 Then Exit Sub

        Dim sBuffer(0 To dbg2.RowCount - 1, 0 To 1) As String
        Dim iCountAll As Integer = BuildValuesToUpdate(dbg2, sBuffer)
        If (iCountAll = 0) Then
            MsgBox("No data to update")
            Exit Sub
        End If

        If MsgBox("All data in the grid will be updated." & vbCrLf & vbCrLf & _
                  "Do you want to countinue?", vbYesNo, "Replace Names") <> vbYes Then Exit Sub

        ' Only sheet 2 changed, so grid 1 keeps its rows. Grid 2 is rebuilt against grid 1's
        ' current row, the value its candidates were matched to.
        ReplaceValueList(xls2, cbxCol2.SelectedIndex + 1, iCountAll, sBuffer)
        If Not (dbg1.CurrentRow Is Nothing) Then
            FillGrid2(dbg1.CurrentRow.Cells(0).Value, dbg1.CurrentRow.Cells(1).Value)
        End If

    End Sub

    Private Sub dbg1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dbg1.CellEnter
        ' Entering any cell copies that row's value into the text box. Any exception leaves the
        ' box as it was.
        Try
            tMainValue.Text = dbg1.Rows(e.RowIndex).Cells(1).Value
        Catch ex As Exception
        End Try
    End Sub
End Class
