' Shared helpers for forms that host OWC11 spreadsheet controls. Workbooks are loaded by
' converting them to XML Spreadsheet files through Excel automation and pointing the control at
' the result, and saved by exporting the control and converting back to the format recorded at
' load. The module also manages AutoFilter criteria and row hiding, totals over a selection,
' hide/show toggling, find and replace in a column, and text-format conversion. Printing and
' mailing go through a temporary Excel copy built from the xlTempFile and xlTempFileXLS paths,
' which callers must set first.
Imports System.IO

Module mdlCommon

    ''' <summary>
    ''' Passed to Workbook.SaveAs in LoadExcelWorkbook as the file format of the intermediate .xml
    ''' file.
    ''' </summary>
    Public Const xlXMLSpreadsheet = 46
    ''' <summary>
    ''' Used by MailSheet as the SaveAs format of the attachment copy.
    ''' </summary>
    Public Const xlWorkbookNormal = -4143

    Public Const xlCommandDeleteRow = 10006
    
    Public Const HSubtr = 176
    Public Const HInner = 32
    Public Const Panel1Top = 84
    ''' <summary>
    ''' xlSum through xlMin are the op codes CalculateTotal's Select Case handles; xlNone below
    ''' makes it return an empty string at once.
    ''' </summary>
    Public Const xlSum = 0
    Public Const xlAvg = 1
    Public Const xlCount = 2
    Public Const xlMax = 3
    Public Const xlMin = 4
    Public Const DAx = 4
    Public Const xlRight = -4152
    Public Const xlLeft = -4131
    Public Const xlUp = -4162
    Public Const xlDown = -4121

    Public Const xlNone = 5

    ''' <summary>
    ''' xlPart and xlWhole choose the LookAt argument of Find in FindValueEmbedded.
    ''' </summary>
    Public Const xlPart = 2
    Public Const xlWhole = 1

    Public Const xlByRows = 1
    Public Const xlByColumns = 2

    Public Const xlNext = 1
    Public Const xlPrevious = 2

    Public Const xlFilterCopy = 2

    'Standard Tool Strip Buttons

    Public Const BtnDiff = 28

    Public xlCurSheetName1 As String
    Public xlCurSheetName2 As String

    Public bFromLoad1 As Boolean
    Public bFromLoad2 As Boolean

    ''' <summary>
    ''' PrintSheet and MailSheet delete this file and then export the active control to it, so it
    ''' must hold a writable path before either is called.
    ''' </summary>
    Public xlTempFile As String
    ''' <summary>
    ''' MailSheet saves the attachment here, overwriting any earlier copy.
    ''' </summary>
    Public xlTempFileXLS As String

    Public pbCurrentPB As ProgressBar

    ''' <summary>
    ''' Both tables must already be instantiated, because InitRecordsets only adds columns to them.
    ''' </summary>
    Public rs1 As DataTable
    Public rs2 As DataTable

    Class CGroupRecord
        Public name As String
        Public flag As Integer
        Public tot1 As Double
        Public tot2 As Double
    End Class

    Class CChecked
        Public checked As Boolean
        Public val As String
    End Class

    ''' <summary>
    ''' Adds the same three columns to rs1 and rs2. Any exception turns into a False result,
    ''' including a second call on the same tables, where the column names already exist, or a table
    ''' that is Nothing.
    ''' </summary>
    Public Function InitRecordsets() As Boolean
        Dim bOK As Boolean = True

        Try
            With rs1.Columns
                .Add("group_id", Type.GetType("System.Int32"))
                .Add("s_value", Type.GetType("System.String"))
                .Add("s_newval", Type.GetType("System.String"))
            End With

            With rs2.Columns
                .Add("group_id", Type.GetType("System.Int32"))
                .Add("s_value", Type.GetType("System.String"))
                .Add("s_newval", Type.GetType("System.String"))
            End With
        Catch ex As Exception
            bOK = False
        End Try

        InitRecordsets = bOK
    End Function

    ''' <summary>
    ''' Deletion failures such as a locked or read-only file are swallowed, so callers carry on
    ''' whether or not the old file is gone.
    ''' </summary>
    Public Sub DeleteFileName(ByVal FileName As String)
        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Splits on the last backslash and then on the last dot in the remaining name; Path keeps its
    ''' trailing backslash. Example: "C:\d\book.v1.xls" gives Path "C:\d\", Name "book.v1", Ext
    ''' "xls".
    ''' </summary>
    Public Sub ParseFileName(ByVal FullPath As String, ByRef Path As String, ByRef Name As String, ByRef Ext As String)
        Dim iPos As Integer

        Path = ""
        Name = ""
        Ext = ""
        iPos = InStrRev(FullPath, "\")
        If iPos > 0 Then
            Path = Left(FullPath, iPos)
            Name = Mid(FullPath, iPos + 1)
        Else
            Name = FullPath
        End If
        iPos = InStrRev(Name, ".")
        ' A dot in position 1 is not treated as an extension separator, so ".xls" stays as Name
        ' with an empty Ext.
        If iPos > 1 Then
            Ext = Mid(Name, iPos + 1)
            Name = Left(Name, iPos - 1)
        End If
    End Sub

    ''' <summary>
    ''' Releases the COM wrapper and forces a garbage collection whether or not the release threw.
    ''' The parameter is ByVal, so the Nothing assignments clear only the local copy.
    ''' </summary>
    Public Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' With bHide False it unhides every used row in one call and never touches pb, which is why
    ''' callers may pass Nothing in that case. With bHide True it walks data rows from 2, treating
    ''' row 1 as the header, and shows progress on pb, whose previous maximum, value and visibility
    ''' are restored afterwards.
    ''' </summary>
    Public Sub HideFiltered(ByVal xlo As AxOWC11.AxSpreadsheet, ByVal bHide As Boolean, ByVal pb As ProgressBar)
        Dim xlRange As OWC11.Range
        Dim i As Long
        Dim nMax As Long
        Dim nValue As Long
        Dim bVis As Boolean

        xlRange = xlo.ActiveSheet.UsedRange()

        If bHide Then
            nMax = pb.Maximum
            nValue = pb.Value
            bVis = pb.Visible
            pb.Maximum = xlRange.Rows().Count()
            pb.Value = 0
            pb.Visible = True
            ' Row indexes here are relative to the used range, and the progress bar maximum equals
            ' the row count, so pb.Value never exceeds it.
            For i = 2 To xlRange.Rows().Count()
                pb.Value = i
                If xlRange.Rows().Item(i).Hidden Then
                    xlRange.Rows().Item(i).Hidden = bHide
                End If
            Next i
            pb.Maximum = nMax
            pb.Value = nValue
            pb.Visible = bVis
        Else
            xlRange.Rows().Hidden = False
        End If

        xlRange = Nothing
    End Sub

    ''' <summary>
    ''' Turns AutoFilter on over the used range if needed, then resets the field's criteria to show
    ''' all. Every combo item is added as an exclude criterion, so rows matching any listed value
    ''' are hidden once the filter is applied. Screen updating is switched off during the work and
    ''' restored to its previous setting at the end.
    ''' </summary>
    Public Sub SetMultipleFilter(ByVal xlo As AxOWC11.AxSpreadsheet, ByVal list As ComboBox, ByVal FieldNo As Integer, ByVal pb As ProgressBar)
        Dim i As Integer
        Dim bUpdateFlag As Boolean

        bUpdateFlag = xlo.ScreenUpdating()
        xlo.ScreenUpdating() = False
        If xlo.ActiveSheet().AutoFilterMode() = False Then
            xlo.ActiveSheet().UsedRange().AutoFilter()
        End If
        With xlo.ActiveSheet().AutoFilter().Filters.Item(FieldNo)
            .Criteria().ShowAll = True
            ' ComboBox.Items is zero-based while the loop counts from 1, hence i - 1.
            For i = 1 To list.Items.Count()
                .Criteria().Add(list.Items(i - 1))
                .Criteria().FilterFunction = OWC11.SheetFilterFunction.ssFilterFunctionExclude
            Next i
        End With

        ' Apply recomputes the filtered rows, and HideFiltered then runs the progress pass over
        ' the data rows.
        xlo.ActiveSheet().AutoFilter().Apply()
        HideFiltered(xlo, True, pb)

        xlo.ScreenUpdating() = bUpdateFlag
    End Sub

    ''' <summary>
    ''' With bOn, Key is added as an include criterion on top of any criteria the field already has.
    ''' Otherwise the field is reset to show all and every row is unhidden before the filter is
    ''' reapplied.
    ''' </summary>
    Public Sub SetFilter(ByVal xlo As AxOWC11.AxSpreadsheet, ByVal Key As String, ByVal FieldNo As Integer, ByVal bOn As Boolean, ByVal pb As ProgressBar)
        Dim i As Integer
        If xlo.ActiveSheet().AutoFilterMode() = False Then
            xlo.ActiveSheet().UsedRange().AutoFilter()
        End If
        If bOn Then
            xlo.ActiveSheet().AutoFilter().Filters.Item(FieldNo).Criteria().Add(Key)
            xlo.ActiveSheet().AutoFilter().Filters.Item(FieldNo).Criteria().FilterFunction = OWC11.SheetFilterFunction.ssFilterFunctionInclude
        Else
            For i = 1 To xlo.ActiveSheet().AutoFilter().Filters.Item(FieldNo).Criteria().Count()
                xlo.ActiveSheet().AutoFilter().Filters.Item(FieldNo).Criteria().ShowAll = True
            Next i
            HideFiltered(xlo, False, pb)
        End If
        xlo.ActiveSheet().AutoFilter().Apply()
        HideFiltered(xlo, True, pb)
    End Sub

    ''' <summary>
    ''' Resets every filter that has criteria to show all and then unhides all rows. An exception
    ''' during the reset is reported in a message box, but Apply, the unhide and the screen-updating
    ''' restore still run.
    ''' </summary>
    Public Sub ActiveSheetFiltersTurnOff(ByVal xlo As AxOWC11.AxSpreadsheet, ByVal pb As ProgressBar)
        Dim i, j As Integer
        Dim bUpdateFlag As Boolean

        bUpdateFlag = xlo.ScreenUpdating()
        xlo.ScreenUpdating() = False
        Try
            If (xlo.ActiveSheet().AutoFilterMode()) Then
                For i = 1 To xlo.ActiveSheet().AutoFilter().Filters.Count()
                    For j = 1 To xlo.ActiveSheet().AutoFilter().Filters.Item(i).Criteria().Count()
                        xlo.ActiveSheet().AutoFilter().Filters.Item(i).Criteria().ShowAll = True
                    Next j
                Next i
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        xlo.ActiveSheet().AutoFilter().Apply()
        HideFiltered(xlo, False, pb)

        xlo.ScreenUpdating() = bUpdateFlag
    End Sub

    ''' <summary>
    ''' The filter helpers work only on ActiveSheet, so each worksheet is activated in turn. The
    ''' originally active sheet and the screen-updating state are restored afterwards. Nothing is a
    ''' valid pb here because ActiveSheetFiltersTurnOff only calls HideFiltered with bHide False.
    ''' </summary>
    Public Sub AllFiltersTurnOff(ByVal xlo As AxOWC11.AxSpreadsheet)
        Dim OldSheet
        Dim i As Integer
        Dim bUpdateFlag As Boolean

        bUpdateFlag = xlo.ScreenUpdating()
        xlo.ScreenUpdating() = False

        OldSheet = xlo.ActiveSheet

        For i = 1 To xlo.Worksheets().Count()
            xlo.Worksheets(i).Activate()
            If xlo.ActiveSheet().AutoFilterMode Then
                ActiveSheetFiltersTurnOff(xlo, Nothing)
            End If
        Next i
        OldSheet.Activate()
        xlo.ScreenUpdating() = bUpdateFlag
    End Sub

    ''' <summary>
    ''' Returns the index of the first matching item, or -1 when nothing matches. The IgnoreCase
    ''' branch is a linear scan comparing upper-cased text: for Pat "abc" and items {"X", "ABC"} it
    ''' returns 1, and an empty list returns -1.
    ''' </summary>
    Public Function FindStringInList(ByVal cbxO As ComboBox, ByVal Pat As String, ByVal IgnoreCase As Boolean) As Integer
        Dim j As Integer
        Dim bFound As Boolean
        Dim fPat As String

        If Not IgnoreCase Then
            FindStringInList = cbxO.FindStringExact(Pat)
        Else
            bFound = False
            j = 0
            fPat = UCase(Pat)
            While j < cbxO.Items.Count() And Not bFound
                bFound = fPat = UCase(cbxO.Items.Item(j).ToString)
                If Not bFound Then j = j + 1
            End While
            FindStringInList = IIf(bFound, j, -1)
        End If
    End Function
    ''' <summary>
    ''' Opens xlFile in a hidden Excel instance, records its FileFormat and saves a sibling .xml
    ''' copy, then loads that copy into the control through XMLURL. Example: "C:\d\a.xls" becomes
    ''' "C:\d\a.xml". The caller should keep XMLFile and xlFileFormat to pass to SaveExcelWorkbook.
    ''' The result is False if Excel cannot start or the file cannot be opened, converted or loaded.
    ''' </summary>
    Public Function LoadExcelWorkbook(ByVal xlCont As Object, ByVal xlFile As String, ByRef XMLFile As String, ByRef xlFileFormat As Integer) As Boolean
        Dim xlA As Object
        Dim xlW As Object
        Dim bRet As Boolean
        Dim xlPath As String
        Dim xlName As String
        Dim xlExt As String

        ' Stays -1 when Excel cannot be created or the workbook fails to open.
        xlFileFormat = -1

        xlPath = ""
        xlName = ""
        xlExt = ""

        ParseFileName(xlFile, xlPath, xlName, xlExt)
        Try
            xlA = CreateObject("Excel.Application")
        Catch exp As Exception
            Return False
        End Try

        Try
            xlW = xlA.Workbooks.Open(xlFile)
            xlFileFormat = xlW.FileFormat()
        Catch ex As Exception
            xlA.Quit()
            releaseObject(xlA)
            Return False
        End Try
        bRet = True

        ' Alerts are off so SaveAs overwrites an existing .xml without prompting.
        xlA.DisplayAlerts = False
        ' With no backslash in xlFile, Path is empty and the .xml name has no folder part.
        XMLFile = xlPath & xlName & ".xml"
        Try
            xlW.SaveAs(XMLFile, xlXMLSpreadsheet)
        Catch ex As Exception
            bRet = False
        Finally
            ' Excel is quit and both references are released whether or not the conversion
            ' succeeded.
            xlA.Quit()
            releaseObject(xlW)
            releaseObject(xlA)
        End Try

        If bRet Then
            Try
                xlCont.XMLURL = "file:" & XMLFile
            Catch ex As Exception
                ' When the control rejects the XML, the converted file is removed so no stale copy
                ' is left next to the source.
                DeleteFileName(XMLFile)
                MsgBox("The file seems to contain invalid formatting/styles." & vbCrLf & "You may try to save it as CSV, then as XLS again")
                bRet = False
            End Try
        End If

        LoadExcelWorkbook = bRet
    End Function
    ''' <summary>
    ''' Exports the control to XMLFile and reopens it in Excel. It then saves it as xlFile in the
    ''' format recorded by LoadExcelWorkbook, so the original file type is kept. If the export
    ''' cannot be opened, Exit Function leaves the default False as the result.
    ''' </summary>
    Public Function SaveExcelWorkbook(ByVal xlCont As AxOWC11.AxSpreadsheet, ByVal XMLFile As String, ByVal xlFile As String, ByVal xlFileFormat As Integer) As Boolean
        Dim bRet As Boolean
        Dim xlA As Object
        Dim xlW As Object

        bRet = True
        Try
            xlCont.Export(XMLFile, OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXMLSpreadsheet)
        Catch ex As Exception
            Return False
        End Try
        Try
            xlA = CreateObject("Excel.Application")
        Catch ex As Exception
            Return False
        End Try
        xlA.DisplayAlerts = False

        Try
            xlW = xlA.Workbooks.Open(XMLFile)
        Catch ex As Exception
            xlA.Quit()
            releaseObject(xlA)
            Exit Function
        End Try
        Try
            xlW.SaveAs(xlFile, xlFileFormat)
        Catch ex As Exception
            bRet = False
        Finally
            xlA.Quit()
            releaseObject(xlW)
            releaseObject(xlA)
        End Try
        SaveExcelWorkbook = bRet
    End Function

    ''' <summary>
    ''' Aggregates the visible cells of the selection, clipped to the used range and skipping header
    ''' row 1. Values that cannot convert to Double are skipped by the empty Catch. An empty cell's
    ''' Nothing converts to 0 and is counted.
    ''' </summary>
    Public Function CalculateTotal(ByVal xlCont As AxOWC11.AxSpreadsheet, ByVal op As Integer) As String
        Dim row As Integer
        Dim col As Integer
        Dim curcol As Integer
        Dim colcount As Integer
        Dim rowcount As Integer
        Dim cnt As Integer
        Dim tot As Double
        Dim tmp As Double
        Dim max As Double
        Dim min As Double
        Dim w As Boolean = True

        If op = xlNone Then Return ""

        CalculateTotal = ""

        ' A single-cell selection yields an empty string.
        If xlCont.Selection.Cells.Count < 2 Then Exit Function

        tot = 0
        cnt = 0

        curcol = xlCont.Selection.Column()
        row = xlCont.Selection.Row()
        col = curcol
        ' Last selected row and column, clipped below to the used range's counts. Example:
        ' selecting rows 1 to 1000 on a sheet with 50 used rows scans rows 2 to 50.
        rowcount = row + xlCont.Selection.Rows.Count() - 1
        colcount = col + xlCont.Selection.Columns.Count() - 1

        If rowcount > xlCont.ActiveSheet.UsedRange.Rows.Count Then
            rowcount = xlCont.ActiveSheet.UsedRange.Rows.Count
        End If

        If colcount > xlCont.ActiveSheet.UsedRange.Columns.Count Then
            colcount = xlCont.ActiveSheet.UsedRange.Columns.Count
        End If

        If row < 2 Then row = 2

        ' A selection lying wholly in the header row, or wholly beyond the used rows, returns an
        ' empty string.
        If row > rowcount Then
            Exit Function
        End If

        While row <= rowcount And w
            If Not xlCont.ActiveSheet.Rows.Item(row).Hidden Then
                col = curcol
                While col <= colcount And w
                    If Not xlCont.ActiveSheet.Columns.Item(col).Hidden Then
                        Try
                            tmp = xlCont.ActiveSheet.Cells.Item(row, col).Value
                            tot = tot + tmp
                            cnt = cnt + 1
                            ' The first counted value seeds both max and min. For values 3, -2 and
                            ' 7 the result is max 7 and min -2.
                            If cnt = 1 Or tmp > max Then max = tmp
                            If cnt = 1 Or tmp < min Then min = tmp
                        Catch ex As Exception
                        End Try
                    End If
                    col = col + 1
                End While
            End If
            row = row + 1
        End While
        CalculateTotal = ""

        ' "0.##" keeps at most two decimals, so an average of 10/3 shows "3.33". Str adds a
        ' leading space, so a count of 5 becomes " 5". With no counted cells, Max and Min show "0"
        ' and Avg shows "#Div 0".
        Select Case op
            Case xlSum
                CalculateTotal = Format(tot, "0.##")
            Case xlAvg
                CalculateTotal = IIf(cnt > 0, Format(tot / cnt, "0.##"), "#Div 0")
            Case xlCount
                CalculateTotal = Str(cnt)
            Case xlMax
                CalculateTotal = Format(max, "0.##")
            Case xlMin
                CalculateTotal = Format(min, "0.##")
        End Select
        Return CalculateTotal
    End Function
    ''' <summary>
    ''' When whole columns are selected it toggles those columns, and when whole rows are selected
    ''' it toggles those rows. Any other selection does nothing.
    ''' </summary>
    Public Sub DoHideShow(ByVal xlObj As AxOWC11.AxSpreadsheet)
        Dim s As Boolean
        Dim i As Long
        Dim col1 As Long

        If (xlObj.Selection.Rows.Count() = xlObj.Selection.EntireColumn().Rows.Count()) Then
            col1 = xlObj.Selection.Column() + xlObj.Selection.Columns().Count() - 1
            i = xlObj.Selection.Column()
            ' If any column in the selection is already hidden, s becomes True and the loop below
            ' shows them all. Otherwise all are hidden. Example: B:D with C hidden shows B, C and
            ' D.
            While i <= col1 And Not s
                s = xlObj.ActiveSheet.Columns.Item(i).Hidden
                i = i + 1
            End While
            xlObj.ScreenUpdating() = False
            For i = xlObj.Selection.Column() To col1
                xlObj.ActiveSheet.Columns.Item(i).Hidden = Not s
            Next i
            ' Screen updating is left on here, not restored to its earlier state.
            xlObj.ScreenUpdating() = True
        ElseIf (xlObj.Selection.Columns.Count() = xlObj.Selection.EntireRow().Columns().Count()) Then
            col1 = xlObj.Selection.Row() + xlObj.Selection.Rows().Count() - 1
            i = xlObj.Selection.Row()
            While i <= col1 And Not s
                s = xlObj.ActiveSheet.Rows.Item(i).Hidden
                i = i + 1
            End While
            xlObj.ScreenUpdating() = False
            For i = xlObj.Selection.Row() To col1
                xlObj.ActiveSheet.Rows.Item(i).Hidden = Not s
            Next i
            xlObj.ScreenUpdating() = True
        End If
    End Sub

    ''' <summary>
    ''' Exports the control to xlTempFile, opens it in Excel and activates the sheet with the
    ''' control's active sheet name. It copies the hidden rows so the printout matches what the user
    ''' sees, then prints that sheet.
    ''' </summary>
    Public Sub PrintSheet(ByVal xlObj As AxOWC11.AxSpreadsheet)
        Dim new_xls As Object
        Dim i As Long

        DeleteFileName(xlTempFile)

        Try
            xlObj.Export(xlTempFile, OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXMLSpreadsheet)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        new_xls = Nothing
        Try
            new_xls = CreateObject("Excel.Application")
        Catch ex As Exception
            ' If Excel cannot be started, the sub returns silently without a message.
            Exit Sub
        End Try

        Try
            new_xls.Workbooks.Open(xlTempFile)

            new_xls.Worksheets(xlObj.ActiveSheet().Name()).Activate()

            For i = 1 To xlObj.ActiveSheet.UsedRange().Rows().Count()
                If xlObj.Rows.Item(i).Hidden Then
                    new_xls.ActiveSheet.Rows(i).Hidden = True
                End If
            Next i
            new_xls.ActiveSheet().PrintOut()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Alerts are turned off before Quit so Excel does not block on a save prompt for the
            ' temporary workbook.
            new_xls.DisplayAlerts = False
            new_xls.Quit()

            new_xls = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a normal-format copy of the control's content, with the same hidden rows, at
    ''' xlTempFileXLS. It then sends that copy through MAPI using the recipient, subject and body
    ''' typed into frmEMail, so that form must be filled first. A failure while building the copy
    ''' stops before any mail is composed.
    ''' </summary>
    Public Sub MailSheet(ByVal xlObj As AxOWC11.AxSpreadsheet, ByVal AxSession1 As AxMSMAPI.AxMAPISession, ByVal AxMsg1 As AxMSMAPI.AxMAPIMessages)
        Dim new_xls As Object
        Dim i As Long
        Dim bOK As Boolean

        DeleteFileName(xlTempFile)

        Try
            xlObj.Export(xlTempFile, OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXMLSpreadsheet)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        new_xls = Nothing
        Try
            new_xls = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        bOK = True
        Try
            new_xls.Workbooks.Open(xlTempFile)
            DeleteFileName(xlTempFileXLS)
            ' After SaveAs the open workbook is the xlTempFileXLS copy, so the hidden rows set
            ' below are written into the attachment by the Save call.
            new_xls.Workbooks(1).SaveAs(xlTempFileXLS, xlWorkbookNormal)
            new_xls.Worksheets(xlObj.ActiveSheet().Name()).Activate()
            For i = 1 To xlObj.ActiveSheet.UsedRange().Rows().Count()
                If xlObj.Rows.Item(i).Hidden Then
                    new_xls.ActiveSheet.Rows(i).Hidden = True
                End If
            Next i
            new_xls.Workbooks(1).Save()
        Catch ex As Exception
            MsgBox(ex.Message)
            bOK = False
        Finally
            new_xls.DisplayAlerts = False
            new_xls.Quit()

            new_xls = Nothing
        End Try

        If Not bOK Then Exit Sub

        Try
            AxSession1.SignOn()
            AxMsg1.SessionID() = AxSession1.SessionID
            AxMsg1.Compose()
            AxMsg1.RecipAddress = frmEMail.eTo.Text
            Try
                ' Name resolution may show the address dialog. Its failure is ignored, so the
                ' message is still sent with the address as typed.
                AxMsg1.AddressResolveUI = True
                AxMsg1.ResolveName()
            Catch ex As Exception
            End Try
            AxMsg1.MsgSubject = frmEMail.eSubj.Text
            ' An empty body is replaced by a single space before it is assigned.
            AxMsg1.MsgNoteText = IIf(frmEMail.eBody.Text = "", " ", frmEMail.eBody.Text)
            AxMsg1.AttachmentPathName() = xlTempFileXLS
            ' Send(False) sends without showing the compose dialog.
            AxMsg1.Send(False)
            MsgBox("The message was placed in the default mail client 'Outbox' folder")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' The session is signed off whether or not sending succeeded.
            AxSession1.SignOff()
        End Try

    End Sub

    ''' <summary>
    ''' Searches the active sheet row by row, starting after the active cell, with MatchCase set to
    ''' Not IgnoreCase. Selecting the hit moves the active cell, so the next call continues past it.
    ''' </summary>
    Public Function FindValueEmbedded(ByVal xlObj As AxOWC11.AxSpreadsheet, ByVal What As Object, ByVal IgnoreCase As Boolean, ByVal bPartial As Boolean) As Boolean
        Dim ret As Object

        ret = xlObj.ActiveSheet.Cells.Find(What, xlObj.ActiveCell, , IIf(bPartial, xlPart, xlWhole), xlByRows, xlNext, Not IgnoreCase)
        If ret Is Nothing Then
            FindValueEmbedded = False
        Else
            ret.Select()
            FindValueEmbedded = True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Replaces whole-cell matches in column c from row 2 to the used row count. It compares the
    ''' displayed Text, upper-casing both sides when IgnoreCase is set. sWith is written unchanged.
    ''' A null or empty sWhat does nothing.
    ''' </summary>
    Public Sub ReplaceValue(ByVal xlObj As AxOWC11.AxSpreadsheet, ByVal c As Integer, ByVal sWhat As Object, ByVal sWith As Object, ByVal IgnoreCase As Boolean)
        Dim i As Integer
        Dim s As String
        Dim ws As OWC11.Worksheet
        If String.IsNullOrEmpty(sWhat) Then
            Exit Sub
        End If
        ' Example: with IgnoreCase, sWhat "abc" matches cells showing "ABC" or "Abc".
        If IgnoreCase Then sWhat = sWhat.ToUpper()
        ws = xlObj.ActiveSheet
        For i = 2 To ws.UsedRange.Rows.Count()
            s = IIf(IgnoreCase, ws.Cells.Item(i, c).Text().ToUpper(), ws.Cells.Item(i, c).Text())
            If s = sWhat Then
                ws.Cells.Item(i, c).Value = sWith
            End If
        Next i
        ws = Nothing
    End Sub
    ''' <summary>
    ''' Replaces values in column c on visible data rows using the first nr rows of Vals as
    ''' key/value pairs. Cell text is trimmed and upper-cased before the comparison, so keys must
    ''' already be trimmed and upper-case. Several keys may match the original text, and the last
    ''' match wins: with {{"A","x"},{"A","y"}}, a cell "a " becomes "y".
    ''' </summary>
    Public Sub ReplaceValueList(ByVal xlObj As AxOWC11.AxSpreadsheet, ByVal c As Integer, ByVal nr As Integer, ByRef Vals(,) As String)
        Dim i, ii As Integer
        Dim s As String
        Dim ws As OWC11.Worksheet
        ws = xlObj.ActiveSheet
        For i = 2 To ws.UsedRange.Rows.Count()
            If Not (ws.Rows.Item(i).Hidden) Then
                s = ws.Cells.Item(i, c).Text().Trim.ToUpper
                For ii = 0 To nr - 1
                    If s = Vals(ii, 0) Then
                        ws.Cells.Item(i, c).Value = Vals(ii, 1)
                    End If
                Next ii
            End If
        Next i
        ws = Nothing
    End Sub
    ''' <summary>
    ''' Checks only row 2 of each used column for the text NumberFormat "@". The first text column
    ''' triggers a single prompt. Answering No stops the whole scan, and Yes converts that column
    ''' and every later text column without asking again.
    ''' </summary>
    Public Sub CheckCellsFormat(ByVal xlObj As AxOWC11.AxSpreadsheet)
        Dim col As Integer
        Dim ret As Boolean
        Dim cnv As Boolean = False
        Dim asked As Boolean = False
        Dim canceled As Boolean = False
        Dim row As Integer
        Dim ws As OWC11.Worksheet
        Dim bUpdateFlag As Boolean

        col = 1
        ret = False

        ws = xlObj.ActiveSheet()
        bUpdateFlag = xlObj.ScreenUpdating()
        xlObj.ScreenUpdating() = False

        frmMain.ProgressBar1.Value = 0
        frmMain.ProgressBar1.Maximum = ws.UsedRange.Columns.Count
        frmMain.ProgressBar1.Visible = True
        While col <= ws.UsedRange.Columns().Count And Not canceled
            row = 2
            ret = False
            While row <= 2 And Not ret And Not canceled
                ' Since row is always 2 here, the value equals col, which ranges up to the column
                ' count set as the maximum.
                frmMain.ProgressBar1.Value = row - 1 + (col - 1)
                ret = ws.Cells.Item(row, col).NumberFormat = "@"
                If ret And Not asked Then
                    cnv = MsgBox("The column contains values in the TEXT format." & vbCrLf & _
                                 "These values should be converted into GENERAL format." & vbCrLf & _
                                 "Do you want to allow the program to convert the values?", vbYesNo, "Format conversion") = vbYes
                    If cnv Then
                        cnv = True
                    Else
                        canceled = True
                    End If
                    asked = True
                End If
                row = row + 1
            End While
            If (cnv And ret) Then
                ' The format is cleared before each cell's Value is reassigned from its Text, so
                ' numbers stored as text are parsed again under the general format.
                ws.Range(ws.Cells(2, col), ws.Cells(ws.UsedRange().Rows().Count(), col)).NumberFormat = ""
                For row = 2 To ws.UsedRange.Rows.Count
                    ws.Cells(row, col).Value = ws.Cells.Item(row, col).Text()
                Next row
            End If
            col = col + 1
        End While
        frmMain.ProgressBar1.Visible = False

        xlObj.ScreenUpdating() = bUpdateFlag
        ws = Nothing
    End Sub
End Module
