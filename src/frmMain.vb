' Hosts two OWC11 spreadsheet controls, one above the other, so that two workbooks can be loaded,
' compared on a chosen column each, filtered and saved. Each load goes through LoadExcelWorkbook
' into a temp XML file, fills that sheet's column combo from row 1 and clears its changed flag,
' while SheetChange events set the flag that ReturnToEdit checks before a reload or close. DoMatch
' fills cbxValues with the values found in both chosen columns. The three view radio buttons and
' cbxValues then drive Filter_Basic and Filter_Inverse, which hide rows in both sheets at once.
' The bFromLoad flags must be set while loading so that SheetActivate skips its column and
' match-list refresh until the load has finished.
Imports OWC11
Imports AxOWC11
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Reflection
Public Class frmMain
    ''' <summary>
    ''' Passed to LoadExcelWorkbook and later to SaveExcelWorkbook for the same sheet, so each
    ''' workbook is saved back in the format it was opened with.
    ''' </summary>
    Dim xlFileFormat1, xlFileFormat2 As Integer                 ' Formats of an input XLSx files   
    Dim xlFileName1, xlFileName2 As String                      ' Names of an input XLSx files  
    ''' <summary>
    ''' Temp XML paths given to LoadExcelWorkbook; each is deleted before that sheet's next load and
    ''' when the form closes, and set to "" when a load fails.
    ''' </summary>
    Dim XMLFileName1, XMLFileName2 As String                    ' Names of temp XML files 
    ''' <summary>
    ''' Taken from UsedRange.Columns.Count after a load or sheet activation; it sets how many header
    ''' cells FillColList copies into the column combo.
    ''' </summary>
    Dim ColCount1, ColCount2 As Integer                         ' Number of columns on each worksheet
    ''' <summary>
    ''' Set True by each spreadsheet's SheetChange handler and cleared only after a successful load
    ''' or save of that sheet; ReturnToEdit reads them.
    ''' </summary>
    Dim xlChanged1, xlChanged2 As Boolean                       ' Worksheet has been changed

    '-------------------------------------------------------------------------------------------
    ' Sets Rows count and displays it in label 'l' for Spreadsheet 'xlObj'
    ' Row Count is a number of rows in UsedRange
    Public Sub SetRowCnt(ByVal xlObj As AxSpreadsheet, ByVal l As Label, ByVal cnt As Integer)
        ' cnt is the visible count chosen by the caller, and the total counts every UsedRange row,
        ' header included; Str puts a leading space before a positive number, so cnt 4 and 10 rows
        ' show as "Rows:  4 of  10".
        l.Text = "Rows: " & Str(cnt) & " of " & Str(xlObj.ActiveSheet.UsedRange.Rows.Count)
    End Sub

    ' Prints message box with warning that current worksheet is not saved
    ' Return Value = True or False
    Private Function ReturnToEdit(ByVal SheetNo As Integer) As Boolean
        ' False is the "go ahead" answer, returned when the sheet is unchanged or the user agrees
        ' to discard.
        ReturnToEdit = False
        Dim s As String = "Worksheet No " & Str(SheetNo)                     ' Message = worksheet name + continue message
        ' Any SheetNo other than 1 reads xlChanged2.
        If Not IIf(SheetNo = 1, xlChanged1, xlChanged2) Then Exit Function   ' If worksheet is not changed then exit
        ' Yes means continue without saving; No falls through and returns True, which makes every
        ' caller abort its action.
        If MsgBox(s & " is not saved." & vbCrLf & "Continue without saving it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Function
        ReturnToEdit = True                                                  ' Return to edit
    End Function

    ' Finds a Value in the column Col of Spreadsheet xlObj 
    ' Starting row # is StartRow
    ' Number of row where the value is found or 0 (not found) will be returned
    Private Function FindValue(ByVal xlObj As AxSpreadsheet, ByVal What As Object, ByVal Col As Integer, ByVal StartRow As Integer, ByVal Text As Boolean, ByVal IgnoreCase As Boolean) As Integer
        Dim i As Integer
        Dim RowCnt As Integer
        Dim Found As Boolean
        Dim CellToCheck As Object
        Dim FindMatchingString As String

        ' Rows are scanned from StartRow up to this count, so the count is used as the last row
        ' number to check.
        RowCnt = xlObj.ActiveSheet.UsedRange.Rows.Count
        i = StartRow
        Found = False
        ' The search text is upper-cased once here for case-insensitive text matching; in value
        ' mode it is "" and never compared.
        FindMatchingString = IIf(Text, IIf(IgnoreCase, UCase(What), What), "")

        ' Find column
        Do While Not Found And i <= RowCnt
            ' Cells is indexed (row, column), both starting at 1.
            CellToCheck = xlObj.ActiveSheet.Cells(i, Col)
            If Not Text Then                                                ' Match Values
                Try
                    ' Compares raw cell values; a comparison that throws for a given cell counts
                    ' as no match, and the scan goes on.
                    Found = CellToCheck.Value = What
                Catch ex As Exception
                    Found = False
                End Try
            ElseIf IgnoreCase Then                                          ' Match Text Ignoring the case
                ' Compares the cell's displayed text, so a number formatted as "1,000" only
                ' matches that exact text.
                Found = UCase(CellToCheck.Text) = FindMatchingString
            Else                                                            ' Match Text
                Found = CellToCheck.Text = FindMatchingString
            End If
            ' i only moves on a miss, so when the loop ends on a match it still holds the matching
            ' row.
            If Not Found Then i = i + 1
        Loop

        ' For example, StartRow 2 with the first match at row 5 returns 5; running past RowCnt
        ' returns 0.
        Return IIf(Found, i, 0)
    End Function

    '----------------------------------------------------------
    ' Fill a combo box with column names from the row 0
    Private Sub FillColList(ByVal xlObj As AxSpreadsheet, ByVal cbxObj As ComboBox, ByVal ColCount As Integer)
        Dim i As Integer
        ' Row 1 is treated as the header row, so combo item k stands for column k+1, the mapping
        ' that DoMatch and both filters undo with SelectedIndex + 1.
        cbxObj.Items.Clear()
        For i = 1 To ColCount
            cbxObj.Items.Add(xlObj.ActiveSheet.Cells(1, i).Text)
        Next
        ' Selects the first column by default.
        cbxObj.SelectedIndex = 0
    End Sub

    '----------------------------------------------------------
    ' On form closing ask about unsaved worksheet.
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Check if saved
        If ReturnToEdit(1) Then
            ' Cancelling keeps the form open so the user can save; the second sheet is only asked
            ' about once the first one passes.
            e.Cancel = True
            Exit Sub
        End If
        If ReturnToEdit(2) Then
            e.Cancel = True
            Exit Sub
        End If

        ' Drops the references to the data tables created in frmMain_Load.
        rs2 = Nothing
        rs1 = Nothing

        ' Delete temp files
        DeleteFileName(XMLFileName1)
        DeleteFileName(XMLFileName2)
        DeleteFileName(xlTempFile)
        DeleteFileName(xlTempFileXLS)
    End Sub

    '----------------------------------------------------------
    ' On FormLoad
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitStringModule()

        lRows1.Text = ""
        lRows2.Text = ""

        ' Check Excel installation
        Dim xlAppVers As Integer
        ' Stays True unless creating an Excel instance below throws.
        Dim xlIsInstalled As Boolean = True
        xlChanged1 = False
        xlChanged2 = False

        ' Resets the total selectors and result labels to their first entries before any workbook
        ' is open.
        cbxTotal1.SelectedIndex = 0
        lResult1.Text = ""
        cbxTotal2.SelectedIndex = 0
        lResult2.Text = ""

        Dim xlObj As Object = Nothing, iStartPos As Integer

        ' Match button
        rbText.Checked = True
        flIgnoreCase.Checked = True

        Try
            ' Late-bound COM creation; failure is read as Excel not being installed.
            xlObj = CreateObject("Excel.Application")
        Catch ex As Exception
            xlIsInstalled = False
        End Try
        xlAppVers = 0
        If xlIsInstalled Then
            ' The major version is the part before the first dot: "11.0" gives a dot at position
            ' 3, so Val("11") = 11. A one-digit major such as "9.0" gives position 2, fails the >
            ' 2 test and leaves 0.
            iStartPos = InStr(xlObj.Version.ToString, ".")
            If iStartPos > 2 Then xlAppVers = Val(Mid(xlObj.Version.ToString, 1, iStartPos - 1))
            ' The Excel instance is only needed for the version check, so it is quit and handed to
            ' releaseObject at once.
            xlObj.Quit()
            releaseObject(xlObj)
        End If

        ' Anything below 11, including a failed creation (0), shows the message; Close does not
        ' leave this handler, so the setup below still runs.
        If xlAppVers < 11 Then
            MsgBox("The software requires MS Excel 2003 or higher to be installed")
            Me.Close()
        End If

        ' Create Temporary FileNames
        xlTempFile = System.Environment.CurrentDirectory()        ' Name of a temp file to save XMLset into it
        xlTempFileXLS = xlTempFile                                ' Default to save XLS file
        xlTempFile = xlTempFile + IIf(Microsoft.VisualBasic.Right(xlTempFile, 1) = "\", "", "\") + "tmp.xml"
        xlTempFileXLS = xlTempFileXLS + IIf(Microsoft.VisualBasic.Right(xlTempFileXLS, 1) = "\", "", "\") + "Spreadsheet.xls"


        ' The data tables must exist before InitRecordsets runs; if it fails, only the Names
        ' Matching Tool button is disabled and the rest of the form stays usable.
        rs1 = New DataTable
        rs2 = New DataTable
        If Not InitRecordsets() Then
            MsgBox("Error initializing data sets." & vbCrLf & "Names Matching Tool will be unavailable")
            bNames.Enabled = False
        End If
    End Sub

    '----------------------------------------------------------
    ' On Resize, and once the form is first shown, change panel sizes and shift the buttons
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.Shown
        ' Also runs on Shown, so the first layout is applied before any resize happens.
        Panel1.Top = Panel1Top
        ' The form height minus HSubtr is split evenly between the two panels: a remainder of 600
        ' gives each panel 300.
        Panel1.Height = (Me.Height - HSubtr) / 2
        AxSpreadsheet1.Height = Panel1.Height - DAx
        ' Each sheet's button row sits BtnDiff above its panel, and the total combo and result
        ' label sit just below it.
        bLoad1.Top = Panel1.Top - BtnDiff
        bSave1.Top = Panel1.Top - BtnDiff
        bHideShow1.Top = Panel1.Top - BtnDiff
        bPrint1.Top = Panel1.Top - BtnDiff
        bMail1.Top = Panel1.Top - BtnDiff
        lRows1.Top = bLoad1.Top + 13
        cbxTotal1.Top = Panel1.Top + Panel1.Height + 4
        lResult1.Top = Panel1.Top + Panel1.Height + 7

        ' Panel2 starts HInner below Panel1's bottom edge and copies Panel1's sizes, so both
        ' halves always match.
        Panel2.Top = Panel1.Top + Panel1.Height + HInner
        Panel2.Height = Panel1.Height
        AxSpreadsheet2.Height = AxSpreadsheet1.Height
        bLoad2.Top = Panel2.Top - BtnDiff
        bSave2.Top = Panel2.Top - BtnDiff
        bHideShow2.Top = Panel2.Top - BtnDiff
        bPrint2.Top = Panel2.Top - BtnDiff
        bMail2.Top = Panel2.Top - BtnDiff
        lRows2.Top = bLoad2.Top + 13
        cbxTotal2.Top = Panel2.Top + Panel2.Height + 4
        lResult2.Top = Panel2.Top + Panel2.Height + 7
    End Sub


#Region "Load and Save Buttons"
    '----------------------------------------------------------
    ' Open button is clicked
    Private Sub bLoad1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bLoad1.Click
        ' Check Unsaved sheet
        If ReturnToEdit(1) Then Exit Sub

        ' Open Dialog
        If dlgOpenXLS.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Delete previous XML file
            DeleteFileName(XMLFileName1)
            ' The shared open dialog is reused for both sheets, so only FileName is read right
            ' after it closes.
            xlFileName1 = dlgOpenXLS.FileName

            ' Load Workbook
            bFromLoad1 = True
            If LoadExcelWorkbook(AxSpreadsheet1, xlFileName1, XMLFileName1, xlFileFormat1) Then
                ' Cleared before the first sheet is activated, so a SheetActivate raised by that
                ' call runs its full refresh.
                bFromLoad1 = False

                ' Open the first sheet
                AxSpreadsheet1.Worksheets(1).Activate()
                ' Column and row counts come from the used range of the first worksheet, which is
                ' the one just activated.
                ColCount1 = AxSpreadsheet1.ActiveSheet.UsedRange.Columns.Count   ' get number of columns
                xlCurSheetName1 = AxSpreadsheet1.ActiveSheet.Name
                FillColList(AxSpreadsheet1, cbxCol1, ColCount1)
                SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)  ' get number of rows
                ' A freshly loaded workbook starts out unchanged.
                xlChanged1 = False
            Else
                MsgBox("Error opening file:" & vbCrLf & xlFileName1)
                lRows1.Text = ""
                ' A failed load forgets the temp XML name, so the old name is not deleted again on
                ' the next load or on close.
                XMLFileName1 = ""
            End If
            ' Reset on both the success and the failure path, so a failed load cannot leave
            ' SheetActivate muted.
            bFromLoad1 = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of bLoad1_Click for the second spreadsheet and its own fields and flags.
    ''' </summary>
    Private Sub bLoad2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bLoad2.Click
        ' Check Unsaved sheet
        If ReturnToEdit(2) Then Exit Sub

        ' Load Dialog
        If dlgOpenXLS.ShowDialog = Windows.Forms.DialogResult.OK Then
            DeleteFileName(XMLFileName2)
            xlFileName2 = dlgOpenXLS.FileName

            ' Load Workbook
            bFromLoad2 = True
            If LoadExcelWorkbook(AxSpreadsheet2, xlFileName2, XMLFileName2, xlFileFormat2) Then
                bFromLoad2 = False

                AxSpreadsheet2.Worksheets(1).Activate()
                ColCount2 = AxSpreadsheet2.ActiveSheet.UsedRange.Columns.Count
                xlCurSheetName2 = AxSpreadsheet2.ActiveSheet.Name
                FillColList(AxSpreadsheet2, cbxCol2, ColCount2)
                SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)
                xlChanged2 = False
            Else
                MsgBox("Error opening file:" & vbCrLf & xlFileName2)
                lRows2.Text = ""
                XMLFileName2 = ""
            End If
            bFromLoad2 = False
        End If
    End Sub

    '----------------------------------------------------------
    ' Save Button
    Private Sub bSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave1.Click
        ' Check if saving
        If MsgBox("Save changes to " & xlFileName1 & "?" & vbCrLf & vbCrLf & "All filters will be turned off!", MsgBoxStyle.YesNo, "Save Workbook") <> MsgBoxResult.Yes Then Exit Sub

        ' Undisplay rows hidden by filters
        AxSpreadsheet1.ActiveSheet.Rows.Hidden = False
        ' Rows in both sheets are unhidden, since the match filters always hide rows in both
        ' sheets together; both row labels are then reset to full counts.
        AxSpreadsheet2.ActiveSheet.Rows.Hidden = False
        SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)
        SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)

        ' xlChanged1 is cleared only when the save succeeds, so a failed save still triggers the
        ' unsaved-work prompt.
        If SaveExcelWorkbook(AxSpreadsheet1, XMLFileName1, xlFileName1, xlFileFormat1) Then
            xlChanged1 = False
            MsgBox("The workbook has been saved")
        Else
            MsgBox("Error saving file" & vbCrLf & xlFileName1)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of bSave1_Click, saving the second workbook; it likewise unhides rows in both sheets.
    ''' </summary>
    Private Sub bSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave2.Click
        ' Check if saving
        If MsgBox("Save changes to " & xlFileName2 & "?" & vbCrLf & vbCrLf & "All filters will be turned off!", MsgBoxStyle.YesNo, "Save Workbook") <> MsgBoxResult.Yes Then Exit Sub

        ' Undisplay rows hidden by filters
        AxSpreadsheet1.ActiveSheet.Rows.Hidden = False
        AxSpreadsheet2.ActiveSheet.Rows.Hidden = False
        SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)
        SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)

        If SaveExcelWorkbook(AxSpreadsheet2, XMLFileName2, xlFileName2, xlFileFormat2) Then
            xlChanged2 = False
            MsgBox("The workbook has been saved")
        Else
            MsgBox("Error saving file" & vbCrLf & xlFileName2)
        End If
    End Sub
#End Region


#Region "Match and Search Tools"
    Private Sub rbText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbText.CheckedChanged
        ' The ignore-case option only affects text matching, so it is enabled only in text mode.
        flIgnoreCase.Enabled = rbText.Checked
    End Sub

    Private Sub rbValues_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbValues.CheckedChanged
        ' Uses rbText rather than rbValues on purpose of sharing one rule: both handlers disable
        ' ignore-case whenever text mode is off.
        flIgnoreCase.Enabled = rbText.Checked
    End Sub

    Public Sub DoMatch(ByVal pb As ProgressBar)                              ' Button Match
        Dim sou1, sou2 As Boolean
        ' Switching to View All first clears any filters, and it also makes the SelectedIndex set
        ' at the end of this method a no-op in cbxValues_SelectedIndexChanged.
        rbViewAll.Checked = True
        cbxValues.Items.Clear()
        cbxValues.Text = ""

        Dim ColIdx1, ColIdx2 As Integer                                      ' Column index of selected Col1 and Col2
        Dim xlWS, xlWD As AxSpreadsheet                                      ' Pointers to Spreadsheets
        Dim pSearchCells As Object                                           ' Pointer to the cells of the searched column
        Dim RowCount1, RowCount2, i As Integer
        Dim CurText As String
        Dim CurCell As Object
        ' The sheet with fewer (or equal) used rows becomes the source that is looped over, and
        ' the other becomes the one searched. With 500 rows in sheet 1 and 200 in sheet 2, sheet 2
        ' is the source and its column comes from cbxCol2.
        If AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count <= AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count Then
            xlWS = AxSpreadsheet1
            xlWD = AxSpreadsheet2
            ColIdx1 = cbxCol1.SelectedIndex + 1
            ColIdx2 = cbxCol2.SelectedIndex + 1
        Else
            xlWS = AxSpreadsheet2
            xlWD = AxSpreadsheet1
            ColIdx1 = cbxCol2.SelectedIndex + 1
            ColIdx2 = cbxCol1.SelectedIndex + 1
        End If

        RowCount1 = xlWS.ActiveSheet.UsedRange.Rows.Count
        RowCount2 = xlWD.ActiveSheet.UsedRange.Rows.Count
        ' The bar's value runs from 2 to the source row count, matching the loop below.
        pb.Maximum = RowCount1
        pb.Visible = True

        ' Reset BuildList flag in PivotWiz
        frmPivotWiz.bListIsBuilt = False

        ' Save Screen Updating Flags
        sou1 = xlWS.ScreenUpdating
        sou2 = xlWD.ScreenUpdating
        xlWS.ScreenUpdating = False
        xlWD.ScreenUpdating = False

        ' Fill Collection Of Matching Records
        pSearchCells = xlWD.ActiveSheet.Range(xlWD.ActiveSheet.Cells(2, ColIdx2), xlWD.ActiveSheet.Cells(RowCount2, ColIdx2))  ' Set pointer to the searched column
        For i = 2 To RowCount1
            pb.Value = i                                                     ' Move Progress Bar
            ' Matching uses each source cell's displayed text with surrounding blanks trimmed.
            CurText = xlWS.ActiveSheet.Cells(i, ColIdx1).Text.Trim          ' Get Current Text
            If String.IsNullOrEmpty(CurText) Then CurText = ""               ' Get Current Text
            ' FindStringExact ignores case, so once "ABC" is listed, a later "abc" is skipped as a
            ' duplicate.
            If cbxValues.FindStringExact(CurText) = -1 Then                   ' Check if CurText already in the list 
                ' Whole-cell, case-insensitive Find down the target column; it starts after row 2
                ' and wraps, so row 2 is checked last. Only a non-Nothing result adds the value.
                CurCell = pSearchCells.Find(CurText, xlWD.ActiveSheet.Cells(2, ColIdx2), , xlWhole, xlByRows, XlSearchDirection.xlNext, False)  ' Find first match
                If Not CurCell Is Nothing Then cbxValues.Items.Add(CurText)  ' Add Current Value to the list of matched cells
            End If
        Next

        ' Stop displaying Progress Bar
        pb.Visible = False

        ' The first matched value is selected only when at least one match exists.
        If cbxValues.Items.Count > 0 Then cbxValues.SelectedIndex = 0

        ' Restore Screen Updating
        xlWS.ScreenUpdating = sou1
        xlWD.ScreenUpdating = sou2
    End Sub

    Private Sub bMatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMatch.Click
        ' Do Match 
        DoMatch(ProgressBar1)
    End Sub

    Private Sub Filter_Basic()
        Dim ColIdx1, ColIdx2, RowCount1, RowCount2, i, cnt As Integer
        Dim SearchStr As String

        ' Nothing is filtered until a matched value has been chosen.
        If cbxValues.SelectedIndex < 0 Then Exit Sub
        AxSpreadsheet1.ScreenUpdating = False
        AxSpreadsheet2.ScreenUpdating = False
        ' Previous filters on both sheets are cleared, so the new filter does not stack on an old
        ' one.
        ActiveSheetFiltersTurnOff(AxSpreadsheet1, Nothing)
        ActiveSheetFiltersTurnOff(AxSpreadsheet2, Nothing)
        ' The value is upper-cased only when text mode and ignore-case are both on, so value mode
        ' always searches for the exact selected item.
        SearchStr = IIf(flIgnoreCase.Checked And rbText.Checked, UCase(cbxValues.SelectedItem), cbxValues.SelectedItem)
        RowCount1 = AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count
        RowCount2 = AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count
        ColIdx1 = cbxCol1.SelectedIndex + 1
        ColIdx2 = cbxCol2.SelectedIndex + 1
        ' The count starts at 1 to include the header row, then adds each visible data row. Three
        ' visible data rows show as 4.
        cnt = 1
        ' The same selected value is applied to each sheet's own chosen column.
        SetFilter(AxSpreadsheet1, SearchStr, ColIdx1, True, pbCurrentPB)
        For i = 2 To RowCount1
            If Not AxSpreadsheet1.ActiveSheet.Rows(i).Hidden Then
                cnt = cnt + 1
            End If
        Next
        SetRowCnt(AxSpreadsheet1, lRows1, cnt)

        cnt = 1
        SetFilter(AxSpreadsheet2, SearchStr, ColIdx2, True, pbCurrentPB)
        For i = 2 To RowCount2
            If Not AxSpreadsheet2.ActiveSheet.Rows(i).Hidden Then
                cnt = cnt + 1
            End If
        Next
        SetRowCnt(AxSpreadsheet2, lRows2, cnt)

        ' Both sheets end with ScreenUpdating on, whatever it was before.
        AxSpreadsheet1.ScreenUpdating = True
        AxSpreadsheet2.ScreenUpdating = True
    End Sub

    ''' <summary>
    ''' Counterpart of Filter_Basic for the Unmatched view: it gives SetMultipleFilter the whole
    ''' matched-value list rather than the selected item, and counts rows the same way.
    ''' </summary>
    Private Sub Filter_Inverse()
        Dim ColIdx1, ColIdx2, RowCount1, RowCount2, i, cnt As Integer
        ' The selected index only gates the call; the selection itself is not read here.
        If cbxValues.SelectedIndex < 0 Then Exit Sub
        RowCount1 = AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count
        RowCount2 = AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count
        ColIdx1 = cbxCol1.SelectedIndex + 1
        ColIdx2 = cbxCol2.SelectedIndex + 1
        AxSpreadsheet1.ScreenUpdating = False
        AxSpreadsheet2.ScreenUpdating = False
        ActiveSheetFiltersTurnOff(AxSpreadsheet1, Nothing)
        ActiveSheetFiltersTurnOff(AxSpreadsheet2, Nothing)
        cnt = 1
        ' Gets the combo box itself, so every value DoMatch found is used.
        SetMultipleFilter(AxSpreadsheet1, cbxValues, ColIdx1, pbCurrentPB)
        For i = 2 To RowCount1
            If Not AxSpreadsheet1.ActiveSheet.Rows(i).Hidden Then
                cnt = cnt + 1
            End If
        Next
        SetRowCnt(AxSpreadsheet1, lRows1, cnt)

        cnt = 1
        SetMultipleFilter(AxSpreadsheet2, cbxValues, ColIdx2, pbCurrentPB)
        For i = 2 To RowCount2
            If Not AxSpreadsheet2.ActiveSheet.Rows(i).Hidden Then
                cnt = cnt + 1
            End If
        Next
        SetRowCnt(AxSpreadsheet2, lRows2, cnt)
        AxSpreadsheet1.ScreenUpdating = True
        AxSpreadsheet2.ScreenUpdating = True
    End Sub

#End Region
#Region "Events and all"
    Private Sub AxSpreadsheet1_CommandBeforeExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandBeforeExecuteEvent) Handles AxSpreadsheet1.CommandBeforeExecute
        Dim CurRow As Long
        Dim sou As Boolean
        Dim R As OWC11.Range
        ' Restrict Row Deletion for hidden rows only
        If e.command <> xlCommandDeleteRow Then Exit Sub
        ' The built-in delete is cancelled and replaced by the loop below.
        e.cancel.Value = True
        sou = AxSpreadsheet1.ScreenUpdating
        AxSpreadsheet1.ScreenUpdating = False
        R = AxSpreadsheet1.Selection
        ' Runs bottom-up so that deleting a row does not shift rows yet to be visited. For a
        ' selection of rows 3–6 with row 4 hidden, it visits 6, 5, 4 and 3 and deletes 6, 5 and 3.
        For CurRow = R.Rows.Count To 1 Step -1
            ' Missing.Value fills the optional second index of the COM Rows property.
            If Not R.Rows(CurRow, Missing.Value).Hidden Then
                R.Rows(CurRow, Missing.Value).Delete()
            End If
        Next
        R = Nothing
        AxSpreadsheet1.ScreenUpdating = sou
        ' After deletion, the label shows the full used-range count.
        SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)
    End Sub

    Private Sub AxSpreadsheet1_KeyUpEvent(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyUpEvent) Handles AxSpreadsheet1.KeyUpEvent
        ' In this key event, shift is a bit mask with 2 for Ctrl, so only Ctrl+F on its own opens
        ' the shared find form, seeded with the active cell's value.
        If e.shift = 2 And e.keyCode = Keys.F Then
            frmFind.xlo = AxSpreadsheet1
            frmFind.What = AxSpreadsheet1.ActiveCell.Value
            frmFind.Show()
        End If
    End Sub

    Private Sub AxSpreadsheet1_SelectionChanging(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SelectionChangingEvent) Handles AxSpreadsheet1.SelectionChanging
        ' The total label is recalculated with the operation chosen in cbxTotal1 each time the
        ' selection changes.
        lResult1.Text = CalculateTotal(AxSpreadsheet1, cbxTotal1.SelectedIndex)
    End Sub

    Private Sub AxSpreadsheet1_SheetActivate(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SheetActivateEvent) Handles AxSpreadsheet1.SheetActivate
        AxSpreadsheet1.ScreenUpdating = False
        ' Screen updates stay off while formats are checked and the AutoFilter is set up.
        CheckCellsFormat(AxSpreadsheet1)

        ' Turns on AutoFilter over the used range when it is off, and rebuilds it when it covers
        ' fewer columns than the sheet reports.
        If Not AxSpreadsheet1.ActiveSheet.AutoFilterMode Then
            AxSpreadsheet1.ActiveSheet.UsedRange.AutoFilter()
        ElseIf AxSpreadsheet1.ActiveSheet.AutoFilter.Filters.Count < AxSpreadsheet1.ActiveSheet.Columns.Count Then
            AxSpreadsheet1.ActiveSheet.AutoFilterMode = False
            AxSpreadsheet1.ActiveSheet.UsedRange.AutoFilter()
        End If

        ' Skipped during a load; the load handler does this same refresh itself after the workbook
        ' is in.
        If bFromLoad1 = False Then
            ColCount1 = AxSpreadsheet1.ActiveSheet.UsedRange.Columns.Count()   ' get number of columns
            xlCurSheetName1 = AxSpreadsheet1.ActiveSheet.Name
            FillColList(AxSpreadsheet1, cbxCol1, ColCount1)
            ' A new sheet makes the old match list meaningless, so it is cleared and the view is
            ' reset to View All, whose handler removes the filters.
            cbxValues.Items.Clear()
            cbxValues.Text = ""
            If Not rbViewAll.Checked Then rbViewAll.Checked = True
            SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)
        End If
        AxSpreadsheet1.ScreenUpdating = True
    End Sub

    Private Sub AxSpreadsheet1_SheetChange(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent) Handles AxSpreadsheet1.SheetChange
        ' Any edit marks sheet 1 unsaved for ReturnToEdit.
        xlChanged1 = True
    End Sub

    ''' <summary>
    ''' Same visible-rows-only delete as AxSpreadsheet1_CommandBeforeExecute, for the second sheet.
    ''' </summary>
    Private Sub AxSpreadsheet2_CommandBeforeExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandBeforeExecuteEvent) Handles AxSpreadsheet2.CommandBeforeExecute
        Dim CurRow As Long
        Dim sou As Boolean
        Dim R As OWC11.Range
        ' Restrict Row Deletion for hidden rows only
        If e.command <> xlCommandDeleteRow Then Exit Sub
        e.cancel.Value = True
        sou = AxSpreadsheet2.ScreenUpdating
        AxSpreadsheet2.ScreenUpdating = False
        R = AxSpreadsheet2.Selection
        For CurRow = R.Rows.Count To 1 Step -1
            If Not R.Rows(CurRow, Missing.Value).Hidden Then
                R.Rows(CurRow, Missing.Value).Delete()
            End If
        Next
        R = Nothing
        AxSpreadsheet2.ScreenUpdating = sou
        SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)
    End Sub

    ''' <summary>
    ''' Ctrl+F alone on sheet 2 opens the find form aimed at this sheet.
    ''' </summary>
    Private Sub AxSpreadsheet2_KeyUpEvent(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyUpEvent) Handles AxSpreadsheet2.KeyUpEvent
        If e.shift = 2 And e.keyCode = Keys.F Then
            frmFind.xlo = AxSpreadsheet2
            frmFind.What = AxSpreadsheet2.ActiveCell.Value
            frmFind.Show()
        End If
    End Sub

    Private Sub AxSpreadsheet2_SelectionChanging(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SelectionChangingEvent) Handles AxSpreadsheet2.SelectionChanging
        lResult2.Text = CalculateTotal(AxSpreadsheet2, cbxTotal2.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Mirror of AxSpreadsheet1_SheetActivate, using bFromLoad2 and the second sheet's fields.
    ''' </summary>
    Private Sub AxSpreadsheet2_SheetActivate(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SheetActivateEvent) Handles AxSpreadsheet2.SheetActivate
        AxSpreadsheet2.ScreenUpdating = False
        CheckCellsFormat(AxSpreadsheet2)
        If Not AxSpreadsheet2.ActiveSheet.AutoFilterMode Then
            AxSpreadsheet2.ActiveSheet.UsedRange.AutoFilter()
        ElseIf AxSpreadsheet2.ActiveSheet.AutoFilter.Filters.Count < AxSpreadsheet2.ActiveSheet.Columns.Count Then
            AxSpreadsheet2.ActiveSheet.AutoFilterMode = False
            AxSpreadsheet2.ActiveSheet.UsedRange.AutoFilter()
        End If

        If bFromLoad2 = False Then
            ColCount2 = AxSpreadsheet2.ActiveSheet.UsedRange.Columns.Count()
            xlCurSheetName2 = AxSpreadsheet2.ActiveSheet.Name
            FillColList(AxSpreadsheet2, cbxCol2, ColCount2)
            cbxValues.Items.Clear()
            cbxValues.Text = ""
            If Not rbViewAll.Checked Then rbViewAll.Checked = True
            SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)
        End If
        AxSpreadsheet2.ScreenUpdating = True
    End Sub

    Private Sub AxSpreadsheet2_SheetChange(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent) Handles AxSpreadsheet2.SheetChange
        xlChanged2 = True
    End Sub

    Private Sub cbxTotal1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTotal1.SelectedIndexChanged
        ' Changing the total operation recalculates it for the current selection right away.
        lResult1.Text = CalculateTotal(AxSpreadsheet1, cbxTotal1.SelectedIndex)
    End Sub

    Private Sub cbxTotal2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTotal2.SelectedIndexChanged
        lResult2.Text = CalculateTotal(AxSpreadsheet2, cbxTotal2.SelectedIndex)
    End Sub

    Private Sub bCalc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCalc1.Click
        Try
            ' Any failure to start the calculator is only shown to the user.
            System.Diagnostics.Process.Start("calc.exe")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub rbMatched_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMatched.CheckedChanged
        ' CheckedChanged also fires when the button is cleared, and that case is ignored.
        If Not rbMatched.Checked Then Exit Sub
        ' The filters report progress on pbCurrentPB, which defaults to ProgressBar1 when it is
        ' not yet set.
        If pbCurrentPB Is Nothing Then pbCurrentPB = ProgressBar1
        Filter_Basic()
        Try
            ' Moves both sheets to the first data cell; any failure to select is ignored.
            AxSpreadsheet1.Cells(2, 1).Select()
            AxSpreadsheet2.Cells(2, 1).Select()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rbUnmatched_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUnmatched.CheckedChanged
        If Not rbUnmatched.Checked Then Exit Sub
        If pbCurrentPB Is Nothing Then pbCurrentPB = ProgressBar1
        ' Shows the rows left after the whole matched list is applied by Filter_Inverse.
        Filter_Inverse()
        Try
            AxSpreadsheet1.Cells(2, 1).Select()
            AxSpreadsheet2.Cells(2, 1).Select()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rbViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbViewAll.CheckedChanged
        Try
            ' Clears all filters on both sheets and resets the row labels to full counts; any
            ' exception is ignored.
            If rbViewAll.Checked Then
                AxSpreadsheet1.ScreenUpdating = False
                AxSpreadsheet2.ScreenUpdating = False
                ActiveSheetFiltersTurnOff(AxSpreadsheet1, Nothing)
                ActiveSheetFiltersTurnOff(AxSpreadsheet2, Nothing)
                SetRowCnt(AxSpreadsheet1, lRows1, AxSpreadsheet1.ActiveSheet.UsedRange.Rows.Count)
                SetRowCnt(AxSpreadsheet2, lRows2, AxSpreadsheet2.ActiveSheet.UsedRange.Rows.Count)
                AxSpreadsheet1.Cells(2, 1).Select()
                AxSpreadsheet2.Cells(2, 1).Select()
                AxSpreadsheet1.ScreenUpdating = True
                AxSpreadsheet2.ScreenUpdating = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cbxValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValues.SelectedIndexChanged
        ' Picking a different value only refilters in the Matched view; the Unmatched view uses
        ' the whole list, so the selection does not change it.
        If Not rbMatched.Checked Then Exit Sub
        If pbCurrentPB Is Nothing Then pbCurrentPB = ProgressBar1
        Filter_Basic()
    End Sub

    Private Sub bHideShow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHideShow1.Click
        DoHideShow(AxSpreadsheet1)
    End Sub

    Private Sub bHideShow2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bHideShow2.Click
        DoHideShow(AxSpreadsheet2)
    End Sub

    Private Sub bPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrint1.Click
        PrintSheet(AxSpreadsheet1)
    End Sub

    Private Sub bPrint2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrint2.Click
        PrintSheet(AxSpreadsheet2)
    End Sub

    Private Sub bMail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMail1.Click
        frmEMail.Text = "Send Spreadsheet1 via E-mail"
        If frmEMail.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Both mail buttons use the same AxSession1 and AxMsg1 controls, and only the sheet
            ' passed in differs.
            MailSheet(AxSpreadsheet1, AxSession1, AxMsg1)
        End If
    End Sub

    Private Sub bMail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMail2.Click
        frmEMail.Text = "Send Spreadsheet2 via E-mail"
        If frmEMail.ShowDialog = Windows.Forms.DialogResult.OK Then
            MailSheet(AxSpreadsheet2, AxSession1, AxMsg1)
        End If
    End Sub

    Private Sub bPivot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPivot.Click
        ' The pivot wizard and the Names Matching Tool may not be open at the same time.
        If frmPivotWiz.Visible Then
            MsgBox("Pivot Table Builder is already open")
            Exit Sub
        End If
        If frmNames.Visible Then
            MsgBox("Close the Names Matching Tool before using the Pivot Table Builder")
            Exit Sub
        End If
        ' Both sheets need a loaded column list, since the wizard is given these combos.
        If cbxCol1.Items.Count = 0 Then
            MsgBox("Spreadsheet 1: no columns found")
            Exit Sub
        End If
        If cbxCol2.Items.Count = 0 Then
            MsgBox("Spreadsheet 2: no columns found")
            Exit Sub
        End If
        ' The wizard works directly on the live spreadsheet controls and column combos rather than
        ' on copies of them.
        With frmPivotWiz
            If .Visible Then .Hide()
            .xls1 = AxSpreadsheet1
            .xls2 = AxSpreadsheet2
            .xlColList1 = cbxCol1
            .xlColList2 = cbxCol2
            .Show()
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(AxSpreadsheet1.Toolbar.Buttons.ControlDefault(11).ButtonMenus.ControlDefault(0).Key)
    End Sub


    Private Sub bNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNames.Click
        ' This is the mirror of bPivot_Click: the two tools exclude each other, and both sheets
        ' need columns.
        If frmPivotWiz.Visible Then
            MsgBox("Close the Pivot Table Builder before using the Names Matching Tool")
            Exit Sub
        End If
        If frmNames.Visible Then
            MsgBox("Names Matching Tool is already open")
            Exit Sub
        End If
        If cbxCol1.Items.Count = 0 Then
            MsgBox("Spreadsheet 1: no columns found")
            Exit Sub
        End If
        If cbxCol2.Items.Count = 0 Then
            MsgBox("Spreadsheet 2: no columns found")
            Exit Sub
        End If
        ' Unlike the pivot wizard, the names tool gets only the two spreadsheet controls.
        With frmNames
            .xls1 = AxSpreadsheet1
            .xls2 = AxSpreadsheet2
            .Show()
        End With
    End Sub
#End Region


End Class
