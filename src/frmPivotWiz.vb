''' <summary>
''' Builds a two-sheet comparison table from the spreadsheets xls1 and xls2, which the caller
''' assigns along with their column-name combo boxes before the form loads. Load copies the column
''' names into the group, value and filter combos and calls BuildValueLists, which records every
''' distinct trimmed cell value per column as a checkable item; the filter list boxes edit those
''' checked flags. bBuild groups sheet 1 rows by the chosen column, adds matching sheet 2 totals
''' into the same records, and writes one output row per group with optional difference, percentage
''' and comment columns. Double-clicking an output row passes its group name to frmMain and hides
''' the source rows outside that group or excluded by the filters.
''' </summary>
Public Class frmPivotWiz
    Public xls1 As AxOWC11.AxSpreadsheet, xls2 As AxOWC11.AxSpreadsheet
    Public xlColList1 As Windows.Forms.ComboBox, xlColList2 As Windows.Forms.ComboBox
    ''' <summary>
    ''' One Collection per source column, indexed from 1 to FldCount1 or FldCount2. Each holds
    ''' CChecked items keyed by the trimmed cell text, with "&lt;EMPTY&gt;" standing for blank
    ''' cells; the checked flags decide which rows the filters let through.
    ''' </summary>
    Dim ValList1(256) As Collection, ValList2(256) As Collection
    ''' <summary>
    ''' Group records keyed by the trimmed, upper-cased group cell text, so "abc" and "ABC " fall
    ''' into the same group.
    ''' </summary>
    Dim Groups As Collection
    Dim FldCount1 As Integer, FldCount2 As Integer
    Dim bFromDblClick As Boolean
    ''' <summary>
    ''' False means frmMain.cbxValues still lists the groups of an older build and must be refilled
    ''' on the next double-click.
    ''' </summary>
    Public bListIsBuilt As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BuildValueLists()
        Dim rc As CChecked, cText As String, i As Integer, j As Integer, c As String
        frmProgress.ProgressBar1.Value = 0
        ' One tick per cell scanned. For example, 3 columns over 11 used rows (1 header + 10 data)
        ' in sheet 1 plus 2 columns over 6 rows in sheet 2 gives 3*10 + 2*5 = 40.
        frmProgress.ProgressBar1.Maximum = FldCount1 * (xls1.ActiveSheet.UsedRange.Rows.Count - 1) + FldCount2 * (xls2.ActiveSheet.UsedRange.Rows.Count - 1)
        frmProgress.Show()

        For k As Integer = 1 To FldCount1
            ' Row 1 is the header, so the scan starts at row 2.
            For i = 2 To xls1.ActiveSheet.UsedRange.Rows.Count

                cText = xls1.ActiveSheet.Cells(i, k).Text
                c = cText.Trim()
                If c = "" Then c = "<EMPTY>"
                ' The first occurrence of a value adds it, already checked, so every value passes
                ' the filters at first; later duplicates only advance the progress bar.
                If Not ValList1(k).Contains(c) Then
                    rc = New CChecked : rc.checked = True : rc.val = c
                    ValList1(k).Add(rc, c)
                End If
                With frmProgress.ProgressBar1
                    .Value += 1
                End With
            Next i
        Next k

        For k As Integer = 1 To FldCount2
            For j = 2 To xls2.ActiveSheet.UsedRange.Rows.Count

                cText = xls2.ActiveSheet.Cells(j, k).Text
                c = cText.Trim()
                If c = "" Then c = "<EMPTY>"
                If Not ValList2(k).Contains(c) Then
                    rc = New CChecked : rc.checked = True : rc.val = c
                    ValList2(k).Add(rc, c)
                End If
                With frmProgress.ProgressBar1
                    .Value += 1
                End With
            Next j
        Next k

        frmProgress.Close()
    End Sub

    ''' <summary>
    ''' Fills a checked list box with the values of column c in their first-seen order, with check
    ''' states taken from the stored items, the same way the cbxFilter handlers do.
    ''' </summary>
    Private Sub SelectFilterColumn(ByRef cbx As CheckedListBox, ByRef ValList() As Collection, ByVal c As Integer)
        cbx.Items.Clear()

        For i As Integer = 1 To ValList(c).Count
            cbx.Items.Add(ValList(c)(i).val, ValList(c)(i).checked)
        Next i
    End Sub
    ''' <summary>
    ''' Empties the value lists and resets the counts, so the next Load starts from the current
    ''' columns of both sheets.
    ''' </summary>
    Private Sub frmPivotWiz_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        For i As Integer = 1 To FldCount1
            ValList1(i).Clear()
            ValList1(i) = Nothing
        Next i
        For i As Integer = 1 To FldCount2
            ValList2(i).Clear()
            ValList2(i) = Nothing
        Next i

        Groups.Clear() : Groups = Nothing
        FldCount1 = 0 : FldCount2 = 0
    End Sub

    Private Sub frmPivotWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Groups = New Collection()

        cbxFunction.SelectedIndex = 0
        cbxGroup1.Items.Clear() : cbxGroup2.Items.Clear()
        cbxValue1.Items.Clear() : cbxValue2.Items.Clear()
        cbxFilter1.Items.Clear() : cbxFilter2.Items.Clear()

        ' On the first load the slots are still Nothing, so Clear throws and the empty Catch skips
        ' that slot. Slots beyond the previous column counts are skipped the same way.
        For i As Integer = 1 To 256
            Try
                ValList1(i).Clear()
                ValList1(i) = Nothing
                ValList2(i).Clear()
                ValList2(i) = Nothing
            Catch ex As Exception

            End Try
        Next i

        FldCount1 = 0
        For i As Integer = 1 To xlColList1.Items.Count
            cbxGroup1.Items.Add(xlColList1.Items(i - 1))
            cbxValue1.Items.Add(xlColList1.Items(i - 1))
            cbxFilter1.Items.Add(xlColList1.Items(i - 1))
            ' Slot i matches the sheet's column i, since combo item i-1 names column i; ToInclude1
            ' relies on this when it reads cell (r, k) against ValList1(k).
            ValList1(i) = New Collection()
            FldCount1 += 1
        Next i
        ' Selecting index 0 assumes each column list has at least one item.
        cbxGroup1.SelectedIndex = 0 : cbxValue1.SelectedIndex = 0

        FldCount2 = 0
        For i As Integer = 1 To xlColList2.Items.Count
            cbxGroup2.Items.Add(xlColList2.Items(i - 1))
            cbxValue2.Items.Add(xlColList2.Items(i - 1))
            cbxFilter2.Items.Add(xlColList2.Items(i - 1))
            ValList2(i) = New Collection()
            FldCount2 += 1
        Next i

        ' The value lists must be filled before the filter combos get a selection, because their
        ' SelectedIndexChanged handlers copy ValList into the list boxes.
        BuildValueLists()

        cbxGroup2.SelectedIndex = 0 : cbxValue2.SelectedIndex = 0 : cbxFilter2.SelectedIndex = 0
        cbxFilter1.SelectedIndex = 0
        tc1.SelectedIndex = 0

        bFromDblClick = False

    End Sub


    Private Sub cbxGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxGroup1.SelectedIndexChanged
        tGroupTitle1.Text = cbxGroup1.Text
    End Sub

    Private Sub cbxValue1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValue1.SelectedIndexChanged
        tValueTitle1.Text = cbxValue1.Text
    End Sub

    Private Sub cbxValue2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValue2.SelectedIndexChanged
        tValueTitle2.Text = cbxValue2.Text
    End Sub


    Private Sub cbxFilter1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFilter1.SelectedIndexChanged
        'update the other listbox ... check or uncheck
        lbValues1.Items.Clear()
        Dim c As Integer = cbxFilter1.SelectedIndex + 1
        For i As Integer = 1 To ValList1(c).Count
            lbValues1.Items.Add(ValList1(c)(i).val, ValList1(c)(i).checked)
        Next i
    End Sub


    Public Sub InitTitles()
        Dim r As Integer
        With AxSpreadsheet1.ActiveSheet
            ' Output columns 1 to 3 take the widths of the source group and value columns, so the
            ' pivot looks like the data it came from.
            .Columns(1).ColumnWidth = xls1.ActiveSheet.Columns(cbxGroup1.SelectedIndex + 1).ColumnWidth
            .Cells(1, 1).Value = tGroupTitle1.Text
            .Columns(2).ColumnWidth = xls1.ActiveSheet.Columns(cbxValue1.SelectedIndex + 1).ColumnWidth
            .Cells(1, 2).Value = tValueTitle1.Text
            .Columns(3).ColumnWidth = xls2.ActiveSheet.Columns(cbxValue2.SelectedIndex + 1).ColumnWidth
            .Cells(1, 3).Value = tValueTitle2.Text

            ' r is the next free column. The optional columns move left when an earlier option is
            ' off, in the same order bBuild_Click uses when it fills them.
            r = 4
            If flDifference.Checked Then
                .Columns(r).ColumnWidth = 13
                .Cells(1, r).Value = tDifferenceTitle.Text
                r += 1
            End If
            If flPercentage.Checked Then
                .Columns(r).ColumnWidth = 14
                .Cells(1, r).Value = tPercentageTitle.Text
                r += 1
            End If

            If flComment.Checked Then
                .Columns(r).ColumnWidth = 14
                .Cells(1, r).Value = tCommentsTitle.Text
            End If
        End With

    End Sub

    ''' <summary>
    ''' A row passes only if its value in every filter column is checked in that column's list. For
    ''' example, if column 2 reads "East" and "East" is unchecked, the loop stops at k = 2 and
    ''' returns False. The text is normalized the same way as in BuildValueLists, so every key
    ''' lookup finds an item.
    ''' </summary>
    Private Function ToInclude1(ByVal r As Integer) As Boolean
        Dim k As Integer, p As String
        ToInclude1 = True
        k = 1
        Do While k <= cbxFilter1.Items.Count And ToInclude1 = True
            p = xls1.ActiveSheet.Cells(r, k).Text.Trim()
            If p = "" Then p = "<EMPTY>"
            ToInclude1 = ValList1(k)(p).checked
            k += 1
        Loop
    End Function
    ''' <summary>
    ''' Same check as ToInclude1, applied to sheet 2 with ValList2 and cbxFilter2.
    ''' </summary>
    Private Function ToInclude2(ByVal r As Integer) As Boolean
        Dim k As Integer, p As String
        ToInclude2 = True
        k = 1
        Do While k <= cbxFilter2.Items.Count And ToInclude2 = True
            p = xls2.ActiveSheet.Cells(r, k).Text.Trim()
            If p = "" Then p = "<EMPTY>"
            ToInclude2 = ValList2(k)(p).checked
            k += 1
        Loop
    End Function
    ''' <summary>
    ''' Returns False when a value cell fails and the ignore option is off, after showing which row
    ''' and column failed. Sheet 1 creates the groups; sheet 2 only adds to groups that already
    ''' exist.
    ''' </summary>
    Private Function BuildGroups(ByVal Groups As Collection) As Boolean
        Dim i As Integer, j As Integer, r As Integer
        Dim gc1 As Integer, gc2 As Integer, vc1 As Integer, vc2 As Integer
        Dim c As String, cText As String
        Dim rc As CGroupRecord

        ' With the first function selected, the value cells are summed; otherwise each included
        ' row adds 1, which gives a count.
        Dim bAggFunction As Boolean = (cbxFunction.SelectedIndex = 0)

        BuildGroups = True
        Groups.Clear()

        With xls1.ActiveSheet.UsedRange : i = .Rows.Count : End With
        With xls2.ActiveSheet.UsedRange : j = .Rows.Count : End With
        'Now we know how many records are there
        ProgressBar1.Maximum = i + j - 2
        ProgressBar1.Value = 0

        gc1 = cbxGroup1.SelectedIndex + 1 'gc1 - column with groups
        vc1 = cbxValue1.SelectedIndex + 1 'vc1 - column with values
        vc2 = cbxValue2.SelectedIndex + 1 'vc2 - column with values
        r = 2 'start row
        Do While r <= i And BuildGroups = True
            cText = xls1.ActiveSheet.Cells(r, gc1).Text.Trim()
            c = cText.ToUpper()
            If String.IsNullOrEmpty(c) Then c = "<EMPTY>"
            If ToInclude1(r) Then
                If Not Groups.Contains(c) Then
                    rc = New CGroupRecord
                    ' flag 1 marks a group seen only in sheet 1. name keeps the original-case text
                    ' of the first row, while the key is upper-cased.
                    rc.flag = 1 : rc.name = cText
                    Try
                        rc.tot1 = IIf(bAggFunction, xls1.ActiveSheet.Cells(r, vc1).Value, 1)
                    Catch ex As Exception
                        rc.tot1 = 0
                        ' With the ignore option on, the group is kept with a starting total of 0
                        ' and the scan goes on; otherwise the loop stops after this row.
                        BuildGroups = rbIgnore.Checked
                    End Try
                    rc.tot2 = 0
                    Groups.Add(rc, c)
                Else
                    Try
                        Groups(c).tot1 += IIf(bAggFunction, xls1.ActiveSheet.Cells(r, vc1).Value, 1)
                    Catch ex As Exception
                        BuildGroups = rbIgnore.Checked
                    End Try
                End If
            Else
                'Do nothing

            End If

            ProgressBar1.Value += 1
            r += 1
        Loop

        If BuildGroups = False Then
            ' r was already incremented past the failing row, so r - 1 is that row's number. Row 1
            ' of the value column supplies the column's name.
            MsgBox(("Spreadsheet1: Row " & r - 1 & ", Column ") + xls1.ActiveSheet.Cells(1, vc1).Text + vbCr + vbLf + _
                "Invalid Numeric Value." + vbCr + vbLf + "The process has been stopped.")
            ' Stops before sheet 2 so that a failed first pass adds nothing more to Groups.
            Exit Function
        End If

        gc2 = cbxGroup2.SelectedIndex + 1 'gc2 - column with groups
        r = 2 'start row
        Do While r <= j And BuildGroups = True

            c = xls2.ActiveSheet.Cells(r, gc2).Text.Trim().ToUpper()
            If c = "" Then c = "<EMPTY>"

            If ToInclude2(r) Then
                ' Sheet 2 groups with no sheet 1 counterpart are dropped and never appear in the
                ' output.
                If Groups.Contains(c) Then
                    ' flag 3 marks a group found in both sheets. It is set before the add, so it
                    ' stays 3 even if reading the value throws.
                    Groups(c).flag = 3
                    Try
                        Groups(c).tot2 += IIf(bAggFunction, xls2.ActiveSheet.Cells(r, vc2).Value, 1)
                    Catch ex As Exception
                        BuildGroups = rbIgnore.Checked
                    End Try
                Else

                End If
            Else
                'Do nothing

            End If
            r += 1
            ProgressBar1.Value += 1
        Loop

        If BuildGroups = False Then MsgBox(("Spreadsheet2: Row " & r - 1 & ", Column ") + xls2.ActiveSheet.Cells(1, vc2).Text + vbCr + vbLf +
                "Invalid Numeric Value." + vbCr + vbLf + "The process has been stopped.")

    End Function
    ''' <summary>
    ''' Sums (first function) or counts the included rows of the given sheet whose group cell
    ''' matches What1, and puts the result in Res. The group text is upper-cased before the
    ''' comparison, so What1 must be given in upper case to match.
    ''' </summary>
    Private Function CalcTotal(ByVal What1 As String, ByVal SheetNo As Integer, ByRef Res As Double) As Boolean
        Dim i As Integer, GrCol As Integer, TotCol As Integer, Total As Double
        Dim c As String, bToInclude As Boolean, Value1 As Double
        Dim xls As AxOWC11.AxSpreadsheet

        If SheetNo = 1 Then
            xls = xls1
            TotCol = cbxValue1.SelectedIndex + 1
            GrCol = cbxGroup1.SelectedIndex + 1
            i = xls1.ActiveSheet.UsedRange.Rows.Count
        Else
            xls = xls2
            TotCol = cbxValue2.SelectedIndex + 1
            GrCol = cbxGroup2.SelectedIndex + 1
            i = xls2.ActiveSheet.UsedRange.Rows.Count
        End If

        Dim What As String = IIf(What1 = "<EMPTY>", "", What1)

        Dim iCnt As Integer = 0
        Total = 0
        Dim r As Integer = 2 'start row

        CalcTotal = True
        Do While r <= i And CalcTotal = True
            If SheetNo = 1 Then
                bToInclude = ToInclude1(r)
            Else
                bToInclude = ToInclude2(r)
            End If
            c = xls.ActiveSheet.Cells(r, GrCol).Text.Trim().ToUpper()
            ' Text whose first character is a null char counts as empty.
            If Not String.IsNullOrEmpty(c) AndAlso c(0) <> ChrW(0) Then
                c = c.Trim()
            Else
                c = ""
            End If
            If c = "" Then c = "<EMPTY>"
            If c = What And bToInclude Then
                Try
                    Value1 = xls.ActiveSheet.Cells(r, TotCol).Value
                Catch ex As Exception
                    ' With the error option on, the total and count are zeroed, so Res becomes 0
                    ' and the function returns False. Otherwise the bad cell counts as 0 and still
                    ' adds to the row count.
                    If rbError.Checked Then
                        CalcTotal = False
                        Total = 0 : iCnt = 0
                        MsgBox(ex.Message)
                    Else
                        Value1 = 0
                    End If
                End Try
                If CalcTotal Then
                    iCnt += 1
                    Total += Value1
                End If
            End If
            r += 1
        Loop
        Res = IIf(cbxFunction.SelectedIndex = 0, Total, iCnt)
    End Function

    Private Sub bBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBuild.Click
        Dim Total2 As Double, Total1 As Double
        Dim bAggFunction As Boolean = (cbxFunction.SelectedIndex = 0)
        Dim sh As Object = AxSpreadsheet1.Sheets.Add
        ' Deleting from the last index down keeps the remaining indexes valid during the loop, and
        ' leaves only sheet 1. The code expects the sheet returned by Add to be the one that is
        ' kept.
        For i As Integer = AxSpreadsheet1.Sheets.Count To 2 Step -1
            AxSpreadsheet1.Worksheets(i).Delete()
        Next

        With sh
            .Name = "Pivot Table"
            .Activate()

            InitTitles()
            ProgressBar1.Visible = True
            ' If this returns False, the loop below writes no rows and the sheet keeps only its
            ' titles.
            Dim bRes As Boolean = BuildGroups(Groups)

            Dim j As Integer = 1
            Dim rc As CGroupRecord
            ProgressBar1.Maximum = Groups.Count : ProgressBar1.Value = 0
            ' Output row j+1 holds group j, because row 1 has the titles from InitTitles.
            Do While j <= Groups.Count And bRes = True
                rc = Groups(j)
                Dim s1 As String = "N/A", s2 As String = "N/A"
                ' Total1 and Total2 are set only for the flags that have them, so a value left
                ' from an earlier group can remain. The code reads Total2 only where flag is 3,
                ' when it was just assigned.
                If rc.flag = 1 Or rc.flag = 3 Then Total1 = rc.tot1
                If bRes And (rc.flag = 2 Or rc.flag = 3) Then Total2 = rc.tot2
                If bRes Then
                    AxSpreadsheet1.ActiveSheet.Cells(j + 1, 1).Value = rc.name
                    ' Sides without a total keep "N/A".
                    If rc.flag = 1 Or rc.flag = 3 Then s1 = IIf(bAggFunction, Format(Total1, "0.##"), String.Format(Total1, "#"))
                    If rc.flag = 2 Or rc.flag = 3 Then s2 = IIf(bAggFunction, Format(Total2, "0.##"), String.Format(Total2, "#"))
                    AxSpreadsheet1.ActiveSheet.Cells(j + 1, 2).HorizontalAlignment = xlRight
                    AxSpreadsheet1.ActiveSheet.Cells(j + 1, 3).HorizontalAlignment = xlRight

                    AxSpreadsheet1.ActiveSheet.Cells(j + 1, 2).Value = s1
                    AxSpreadsheet1.ActiveSheet.Cells(j + 1, 3).Value = s2

                    Dim iCol As Integer = 4
                    If flDifference.Checked Then
                        AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).HorizontalAlignment = xlRight
                        If rc.flag = 3 Then
                            ' Sheet 2 minus sheet 1. For example, 40 against 50 writes -10.
                            AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = IIf(bAggFunction, Format(Total2 - Total1, "0.##"), String.Format(Total2 - Total1, "#"))
                        Else
                            AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = "N/A"
                        End If
                        iCol += 1
                    End If
                    If flPercentage.Checked Then
                        AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).HorizontalAlignment = xlRight
                        ' Sheet 2 as a share of sheet 1. For example, 40 of 50 gives "80%". A zero
                        ' sheet 1 total writes "N/A" rather than dividing by zero.
                        If rc.flag = 3 And Total1 <> 0 Then
                            AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = Format(Total2 / Total1 * 100, "0.##") & "%"
                        Else
                            AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = "N/A"
                        End If
                        iCol += 1
                    End If
                    If flComment.Checked Then
                        If rc.flag = 3 Then
                            ' The sign of the same difference picks the comment text. Groups found
                            ' on only one side get the N/A text.
                            If Total2 - Total1 > 0 Then
                                AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = tCommentPos.Text
                            ElseIf Total2 - Total1 < 0 Then
                                AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = tCommentNeg.Text
                            Else
                                AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = tCommentZero.Text
                            End If
                        Else
                            AxSpreadsheet1.ActiveSheet.Cells(j + 1, iCol).Value = tCommentNA.Text
                        End If
                    End If

                End If
                j += 1
                ProgressBar1.Value += 1
            Loop
            ProgressBar1.Visible = False
            ' Adds autofilter drop-downs to the titles of the finished table.
            AxSpreadsheet1.ActiveSheet.UsedRange.AutoFilter()

            ' The groups have changed, so the next double-click rebuilds frmMain's value list.
            ' Index 1 switches to the tab that shows the result.
            bListIsBuilt = False : tc1.SelectedIndex = 1
        End With
    End Sub

    Private Sub bPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrint1.Click
        PrintSheet(AxSpreadsheet1)
    End Sub

    Private Sub bMail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMail1.Click
        frmEMail.Text = "Send Spreadsheet1 via E-mail"
        If frmEMail.ShowDialog = Windows.Forms.DialogResult.OK Then MailSheet(AxSpreadsheet1, AxSession1, AxMsg1)
    End Sub

    Private Sub bHideShow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHideShow1.Click
        DoHideShow(AxSpreadsheet1)
    End Sub

    Private Sub bSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave1.Click
        Dim sName As String = "", sPath As String = "", sExt As String = "", tmp As String

        If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            ParseFileName(dlgSave.FileName, sPath, sName, sExt)
            ' A temporary .xml file of the same name goes in the target folder. It and the target
            ' are deleted before saving, and the temporary file is deleted again afterwards.
            tmp = sPath & sName & ".xml"

            DeleteFileName(dlgSave.FileName) : DeleteFileName(tmp)
            If SaveExcelWorkbook(AxSpreadsheet1, tmp, dlgSave.FileName, xlWorkbookNormal) Then
                MsgBox("The workbook has been saved")
            Else
                MsgBox("Error saving file" & vbCrLf & dlgSave.FileName)
            End If
            DeleteFileName(tmp)
        End If
    End Sub

    Private Sub lbValues1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lbValues1.ItemCheck
        Dim i As Integer
        i = cbxFilter1.SelectedIndex + 1
        'Does not update the spreadsheet yet, but changes value of the collection item

        ValList1(i)(lbValues1.Items(e.Index)).checked = e.NewValue
    End Sub


    ''' <summary>
    ''' Hides the data rows whose group cell (column cg) differs from What1 or which the sheet's
    ''' filters exclude. Rows that are already hidden stay hidden, so each call narrows the current
    ''' view. j starts at 1 and adds one for each data row left visible; that count goes to
    ''' frmMain's row label for the sheet.
    ''' </summary>
    Public Sub FilterWindow(ByVal xls As AxOWC11.AxSpreadsheet, ByVal cg As Integer, ByVal What1 As String, ByVal SNo As Integer)
        Dim r As Boolean, i As Integer, j As Integer = 1, bToInclude As Boolean
        ProgressBar2.Maximum = xls.ActiveSheet.UsedRange.Rows.Count - 1 : ProgressBar2.Value = 0
        ProgressBar2.Visible = True
        ' "<EMPTY>" is turned back into "", because here the raw cell text is compared.
        Dim What As String = IIf(What1 = "<EMPTY>", "", What1)
        What = What.ToUpper()
        xls.ScreenUpdating = False
        For i = 2 To xls.ActiveSheet.UsedRange.Rows.Count
            ProgressBar2.Value += 1
            r = (xls.ActiveSheet.Cells(i, cg).Text.Trim().ToUpper() = What)
            bToInclude = False
            If r Then
                If SNo = 1 Then
                    bToInclude = ToInclude1(i)
                Else
                    bToInclude = ToInclude2(i)
                End If
            End If
            If Not xls.ActiveSheet.Rows(i).Hidden Then xls.ActiveSheet.Rows(i).Hidden = Not (r And bToInclude)
            j += IIf(xls.ActiveSheet.Rows(i).Hidden, 0, 1)
        Next i
        ProgressBar2.Visible = False
        xls.ScreenUpdating = True
        frmMain.SetRowCnt(xls, IIf(SNo = 1, frmMain.lRows1, frmMain.lRows2), j)
    End Sub
    ''' <summary>
    ''' Reads the group name in column 1 of the clicked row and shows the matching source rows in
    ''' frmMain.
    ''' </summary>
    Private Sub AxSpreadsheet1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.DblClick
        ProgressBar2.Value = 0 : ProgressBar2.Maximum = Groups.Count

        Dim iRecordId As Integer
        Dim str As String
        With AxSpreadsheet1
            iRecordId = .Selection.Row
            If iRecordId < 1 Or iRecordId > .ActiveSheet.UsedRange.Rows.Count Then Exit Sub
            str = .ActiveSheet.Cells(iRecordId, 1).Text
        End With
        Dim s As String = UCase(str)
        If s = "" Then s = "<EMPTY>"
        ' Points frmMain's column combos at the group columns used for this table.
        xlColList1.SelectedIndex = cbxGroup1.SelectedIndex
        xlColList2.SelectedIndex = cbxGroup2.SelectedIndex
        ' Lists only groups found in both sheets (flag 3), and does this once per build.
        If Not bListIsBuilt Then
            frmMain.cbxValues.Items.Clear()
            For i As Integer = 1 To Groups.Count
                If Groups(i).flag = 3 Then
                    frmMain.cbxValues.Items.Add(Groups(i).Name)
                End If
                ProgressBar2.Value += 1
            Next i
            bListIsBuilt = True
        End If
        ProgressBar2.Visible = False
        If str.Length < 1 Then
            iRecordId = 0
        Else
            ' FindStringExact returns -1 for a name that is not listed, such as a group that
            ' appears in only one sheet.
            iRecordId = frmMain.cbxValues.FindStringExact(str)
        End If

        ' pbCurrentPB gives ProgressBar2 to other code while the frmMain selection changes below
        ' run; it is cleared afterwards.
        pbCurrentPB = ProgressBar2
        If iRecordId >= 0 Then
            frmMain.cbxValues.SelectedIndex = iRecordId
            If Not frmMain.rbMatched.Checked Then frmMain.rbMatched.Checked = True
        Else
            ' An unmatched group shows every row of both sheets before FilterWindow narrows them.
            frmMain.rbViewAll.Checked = True
            xls1.ActiveSheet.Rows.Hidden = False : xls2.ActiveSheet.Rows.Hidden = False
        End If
        pbCurrentPB = Nothing

        FilterWindow(xls1, cbxGroup1.SelectedIndex + 1, str, 1)
        FilterWindow(xls2, cbxGroup2.SelectedIndex + 1, str, 2)

        frmMain.Activate()
    End Sub


    Private Sub AxSpreadsheet1_KeyUpEvent(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyUpEvent) Handles AxSpreadsheet1.KeyUpEvent
        ' In this key event, shift value 2 is the Ctrl key, so Ctrl+F opens the find form, seeded
        ' with the active cell's text.
        If e.shift = 2 And e.keyCode = Keys.F Then 'ctrl + f
            frmFind.xlo = AxSpreadsheet1 : frmFind.What = AxSpreadsheet1.ActiveCell.Text
            frmFind.Show()
        End If
    End Sub

    Private Sub AxSpreadsheet1_StartEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_StartEditEvent) Handles AxSpreadsheet1.StartEdit
        ' Cancelling every edit keeps the pivot sheet read-only in the grid.
        e.cancel.Value = True
    End Sub

    Private Sub frmPivotWiz_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Splits the filter group box into two halves, one for each filter list. For example, a
        ' height of 400 gives h = 200: cbxFilter2 at 206, lbValues2 at 228, and each list 168
        ' high.
        Dim h As Integer = Int(GroupBox3.Height / 2)
        Label18.Top = h + 9
        cbxFilter2.Top = h + 6
        lbValues1.Height = h - 32

        lbValues2.Top = h + 28
        lbValues2.Height = h - 32
        Label17.Top = h + 30

    End Sub

    Private Sub lbValues2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbValues2.SelectedIndexChanged

    End Sub

    Private Sub lbValues2_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lbValues2.ItemCheck
        Dim i As Integer
        i = cbxFilter2.SelectedIndex + 1
        'Does not update the spreadsheet yet, but changes value of the collection item

        ValList2(i)(lbValues2.Items(e.Index)).checked = e.NewValue
    End Sub

    Private Sub cbxFilter2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFilter2.SelectedIndexChanged
        'update the other listbox ... check or uncheck
        lbValues2.Items.Clear()
        ' Combo index 0 is sheet column 1, so index + 1 selects the matching ValList2 slot.
        Dim c As Integer = cbxFilter2.SelectedIndex + 1
        For i As Integer = 1 To ValList2(c).Count
            lbValues2.Items.Add(ValList2(c)(i).val, ValList2(c)(i).checked)
        Next i
    End Sub
End Class
