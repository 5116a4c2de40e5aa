' Stand-in for the Office Web Components 11 spreadsheet ActiveX control (namespace AxOWC11), which
' can't be had here: a plain grid over the OWC11 workbook store, with sheet tabs, mouse selection,
' typing into cells, a context menu that deletes rows, and the control's events.
Imports System.ComponentModel
Imports System.Drawing
Imports OWC11

Namespace AxOWC11

    Public Class CancelFlag
        Public Value As Boolean
    End Class

    Public Class ISpreadsheetEventSink_CommandBeforeExecuteEvent
        Public command As Integer
        Public cancel As New CancelFlag
    End Class

    Public Class ISpreadsheetEventSink_KeyUpEvent
        Public keyCode As Integer
        Public shift As Integer
    End Class

    Public Class ISpreadsheetEventSink_SelectionChangingEvent
        Public range As Range
    End Class

    Public Class ISpreadsheetEventSink_SheetActivateEvent
        Public sh As Object
    End Class

    Public Class ISpreadsheetEventSink_SheetChangeEvent
        Public sh As Object
        Public target As Range
    End Class

    Public Class ISpreadsheetEventSink_StartEditEvent
        Public selection As Object
        Public cancel As New CancelFlag
    End Class

    Public Class AxSpreadsheet
        Inherits Control
        Implements ISupportInitialize

        Private WithEvents Book As New OWC11.Workbook
        Private mScreenUpdating As Boolean = True
        Private mXmlUrl As String = ""
        Private TopRow As Integer = 1, LeftCol As Integer = 1
        Private SelAnchor As Range, DragKind As RangeKind, Dragging As Boolean
        Private WithEvents VBar As New VScrollBar
        Private WithEvents HBar As New HScrollBar
        Private WithEvents Editor As New TextBox With {.Visible = False, .BorderStyle = BorderStyle.FixedSingle}
        Private Const RowH As Integer = 18, HeadH As Integer = 20, RowHeadW As Integer = 40, TabH As Integer = 20

        Public Event CommandBeforeExecute As EventHandler(Of ISpreadsheetEventSink_CommandBeforeExecuteEvent)
        Public Event KeyUpEvent As EventHandler(Of ISpreadsheetEventSink_KeyUpEvent)
        Public Event SelectionChanging As EventHandler(Of ISpreadsheetEventSink_SelectionChangingEvent)
        Public Event SheetActivate As EventHandler(Of ISpreadsheetEventSink_SheetActivateEvent)
        Public Event SheetChange As EventHandler(Of ISpreadsheetEventSink_SheetChangeEvent)
        Public Event StartEdit As EventHandler(Of ISpreadsheetEventSink_StartEditEvent)
        Public Event DblClick As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            Controls.Add(VBar) : Controls.Add(HBar) : Controls.Add(Editor)
            VBar.Maximum = Worksheet.MaxRows - 1 : HBar.Maximum = Worksheet.MaxCols - 1
            Dim menu As New ContextMenuStrip
            ' The context menu offers only row deletion, while the OWC spreadsheet's own menu has
            ' many more commands.
            menu.Items.Add("Delete rows", Nothing, AddressOf DeleteRows_Click)
            ContextMenuStrip = menu
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Accepted from the designers and ignored.
        Public Property DataSource As Object
        Public Property OcxState As AxHost.State

        ''' <summary>
        ''' Always Nothing in this stub, whereas the OWC spreadsheet returns its toolbar object.
        ''' </summary>
        Public ReadOnly Property Toolbar As Object
            Get
                Return Nothing
            End Get
        End Property

        Public Property ScreenUpdating As Boolean
            Get
                Return mScreenUpdating
            End Get
            Set(ByVal value As Boolean)
                mScreenUpdating = value
                If value Then Invalidate()
            End Set
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Book.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Book.Worksheets
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Book.Worksheets
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return ActiveSheet.Rows
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return If(Book.mSelection, ActiveSheet.Cells(1, 1))
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return If(Book.mActiveCell, ActiveSheet.Cells(1, 1))
            End Get
        End Property

        ''' <summary>"file:" and a path: loads that XML Spreadsheet and activates its first sheet.</summary>
        Public Property XMLURL As String
            Get
                Return mXmlUrl
            End Get
            Set(ByVal value As String)
                ' Anything that does not start with "file:" is read as a local path, so http URLs,
                ' which the OWC control also loads, do not work here.
                Dim path As String = value
                If path.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then path = path.Substring(5)
                If path.StartsWith("///") Then path = path.Substring(2)
                Dim loaded As OWC11.Workbook = XmlSpreadsheet.Read(path)
                Dim first As Worksheet = loaded.ActiveSheet
                loaded.mActive = Nothing
                Book = loaded
                mXmlUrl = value
                TopRow = 1 : LeftCol = 1 : VBar.Value = 0 : HBar.Value = 0
                first.Activate()
            End Set
        End Property

        ''' <summary>
        ''' Action and Format are ignored: the book is always written as XML Spreadsheet to
        ''' Filename, and nothing is opened afterwards, whatever Action asks for.
        ''' </summary>
        Public Sub Export(Optional ByVal Filename As String = "", Optional ByVal Action As SheetExportActionEnum = SheetExportActionEnum.ssExportActionNone,
                          Optional ByVal Format As SheetExportFormat = SheetExportFormat.ssExportXMLSpreadsheet)
            XmlSpreadsheet.Write(Book, Filename)
        End Sub

        Private Sub Book_SheetActivate(ByVal sh As Worksheet) Handles Book.SheetActivate
            Invalidate()
            RaiseEvent SheetActivate(Me, New ISpreadsheetEventSink_SheetActivateEvent With {.sh = sh})
        End Sub

        Private Sub Book_SheetChange(ByVal sh As Worksheet, ByVal target As Range) Handles Book.SheetChange
            If mScreenUpdating Then Invalidate()
            RaiseEvent SheetChange(Me, New ISpreadsheetEventSink_SheetChangeEvent With {.sh = sh, .target = target})
        End Sub

        Private Sub Book_SelectionChange(ByVal target As Range) Handles Book.SelectionChange
            If mScreenUpdating Then Invalidate()
            RaiseEvent SelectionChanging(Me, New ISpreadsheetEventSink_SelectionChangingEvent With {.range = target})
        End Sub

        ' ---- Layout: visible rows and columns from the top-left one, hidden ones left out ----

        Private Function ColW(ByVal c As Integer) As Integer
            Return CInt(ActiveSheet.ColumnWidth(c) * 7) + 5
        End Function

        Private ReadOnly Property GridBottom As Integer
            Get
                Return Height - TabH
            End Get
        End Property

        Private Iterator Function VisibleRows() As IEnumerable(Of KeyValuePair(Of Integer, Integer))
            Dim y As Integer = HeadH, r As Integer = TopRow
            Do While y < GridBottom AndAlso r <= Worksheet.MaxRows
                If Not ActiveSheet.IsRowHidden(r) Then
                    Yield New KeyValuePair(Of Integer, Integer)(r, y)
                    y += RowH
                End If
                r += 1
            Loop
        End Function

        Private Iterator Function VisibleCols() As IEnumerable(Of KeyValuePair(Of Integer, Integer))
            Dim x As Integer = RowHeadW, c As Integer = LeftCol
            Do While x < Width - VBar.Width AndAlso c <= Worksheet.MaxCols
                If Not ActiveSheet.HiddenCols.Contains(c) Then
                    Yield New KeyValuePair(Of Integer, Integer)(c, x)
                    x += ColW(c)
                End If
                c += 1
            Loop
        End Function

        Private Shared Function ColName(ByVal c As Integer) As String
            Return If(c > 26, ChrW(64 + (c - 1) \ 26), "") & ChrW(65 + (c - 1) Mod 26)
        End Function

        Private Function TabRects() As List(Of KeyValuePair(Of Worksheet, Rectangle))
            Dim list As New List(Of KeyValuePair(Of Worksheet, Rectangle))
            Dim x As Integer = 2
            For Each ws As Worksheet In Book.Worksheets.List
                Dim w As Integer = TextRenderer.MeasureText(ws.Name, Font).Width + 12
                list.Add(New KeyValuePair(Of Worksheet, Rectangle)(ws, New Rectangle(x, GridBottom, w, TabH - 1)))
                x += w
            Next
            Return list
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            VBar.SetBounds(Width - VBar.Width, 0, VBar.Width, GridBottom)
            HBar.SetBounds(Width \ 2, GridBottom, Width \ 2 - VBar.Width, TabH)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not mScreenUpdating OrElse ActiveSheet Is Nothing Then Return
            Dim g As Graphics = e.Graphics
            g.Clear(Color.White)
            Dim sel As Range = Selection, act As Range = ActiveCell
            Dim rows As New List(Of KeyValuePair(Of Integer, Integer))(VisibleRows())
            Dim cols As New List(Of KeyValuePair(Of Integer, Integer))(VisibleCols())
            g.FillRectangle(SystemBrushes.Control, 0, 0, Width, HeadH)
            g.FillRectangle(SystemBrushes.Control, 0, 0, RowHeadW, GridBottom)
            For Each cp As KeyValuePair(Of Integer, Integer) In cols
                Dim cr As New Rectangle(cp.Value, 0, ColW(cp.Key), HeadH)
                TextRenderer.DrawText(g, ColName(cp.Key), Font, cr, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                g.DrawLine(Pens.Gray, cr.Right - 1, 0, cr.Right - 1, GridBottom)
            Next
            For Each rp As KeyValuePair(Of Integer, Integer) In rows
                TextRenderer.DrawText(g, rp.Key.ToString(), Font, New Rectangle(0, rp.Value, RowHeadW, RowH), Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                For Each cp As KeyValuePair(Of Integer, Integer) In cols
                    Dim cr As New Rectangle(cp.Value, rp.Value, ColW(cp.Key), RowH)
                    Dim inSel As Boolean = sel.Sheet Is ActiveSheet AndAlso rp.Key >= sel.R1 AndAlso rp.Key <= sel.R2 AndAlso cp.Key >= sel.C1 AndAlso cp.Key <= sel.C2
                    If inSel Then g.FillRectangle(Brushes.LightSteelBlue, cr)
                    Dim cl As Cell = ActiveSheet.GetCell(rp.Key, cp.Key, False)
                    If cl IsNot Nothing Then
                        Dim right As Boolean = cl.HorizontalAlignment = -4152 OrElse (cl.HorizontalAlignment = 0 AndAlso cl.Value IsNot Nothing AndAlso Not TypeOf cl.Value Is String)
                        TextRenderer.DrawText(g, Worksheet.CellText(cl), Font, cr, Color.Black,
                                              TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or If(right, TextFormatFlags.Right, TextFormatFlags.Left))
                    End If
                    If rp.Key = act.R1 AndAlso cp.Key = act.C1 Then g.DrawRectangle(New Pen(Color.Black, 2), cr.X + 1, cr.Y + 1, cr.Width - 3, cr.Height - 3)
                Next
                g.DrawLine(Pens.LightGray, RowHeadW, rp.Value + RowH - 1, Width, rp.Value + RowH - 1)
            Next
            g.FillRectangle(SystemBrushes.Control, 0, GridBottom, Width, TabH)
            For Each tp As KeyValuePair(Of Worksheet, Rectangle) In TabRects()
                g.FillRectangle(If(tp.Key Is ActiveSheet, Brushes.White, SystemBrushes.Control), tp.Value)
                g.DrawRectangle(Pens.Gray, tp.Value)
                TextRenderer.DrawText(g, tp.Key.Name, Font, tp.Value, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        ' ---- Mouse: cells, blocks, whole rows and whole columns; sheet tabs ----

        Private Function HitRow(ByVal y As Integer) As Integer
            For Each rp As KeyValuePair(Of Integer, Integer) In VisibleRows()
                If y >= rp.Value AndAlso y < rp.Value + RowH Then Return rp.Key
            Next
            Return 0
        End Function

        Private Function HitCol(ByVal x As Integer) As Integer
            For Each cp As KeyValuePair(Of Integer, Integer) In VisibleCols()
                If x >= cp.Value AndAlso x < cp.Value + ColW(cp.Key) Then Return cp.Key
            Next
            Return 0
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            CommitEdit()
            If e.Y >= GridBottom Then
                For Each tp As KeyValuePair(Of Worksheet, Rectangle) In TabRects()
                    If tp.Value.Contains(e.Location) Then tp.Key.Activate()
                Next
                Return
            End If
            If e.Button <> MouseButtons.Left Then Return
            Dim r As Integer = HitRow(e.Y), c As Integer = HitCol(e.X)
            If e.Y < HeadH AndAlso c > 0 Then
                DragKind = RangeKind.Columns : r = 1
            ElseIf e.X < RowHeadW AndAlso r > 0 Then
                DragKind = RangeKind.Rows : c = 1
            ElseIf r > 0 AndAlso c > 0 Then
                DragKind = RangeKind.Cells
            Else
                Return
            End If
            If (ModifierKeys And Keys.Shift) = 0 OrElse SelAnchor Is Nothing Then SelAnchor = ActiveSheet.Cells(r, c)
            Dragging = True
            SelectTo(r, c)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not Dragging Then Return
            Dim r As Integer = If(DragKind = RangeKind.Columns, 1, HitRow(e.Y)), c As Integer = If(DragKind = RangeKind.Rows, 1, HitCol(e.X))
            If r > 0 AndAlso c > 0 Then SelectTo(r, c)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dragging = False
        End Sub

        ''' <summary>Selects from the anchor to (r, c), as cells, whole rows or whole columns.</summary>
        Private Sub SelectTo(ByVal r As Integer, ByVal c As Integer)
            Dim r1 As Integer = Math.Min(SelAnchor.R1, r), r2 As Integer = Math.Max(SelAnchor.R1, r)
            Dim c1 As Integer = Math.Min(SelAnchor.C1, c), c2 As Integer = Math.Max(SelAnchor.C1, c)
            If DragKind = RangeKind.Rows Then c1 = 1 : c2 = Worksheet.MaxCols
            If DragKind = RangeKind.Columns Then r1 = 1 : r2 = Worksheet.MaxRows
            Dim sel As Range = ActiveSheet.Range(ActiveSheet.Cells(r1, c1), ActiveSheet.Cells(r2, c2))
            Dim cur As Range = Selection
            If cur.Sheet Is sel.Sheet AndAlso cur.R1 = r1 AndAlso cur.R2 = r2 AndAlso cur.C1 = c1 AndAlso cur.C2 = c2 Then Return
            Book.SetSelection(sel, ActiveSheet.Cells(SelAnchor.R1, SelAnchor.C1))
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            VBar.Value = Math.Max(0, Math.Min(VBar.Maximum, VBar.Value - Math.Sign(e.Delta) * 3))
        End Sub

        Private Sub VScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles VBar.ValueChanged
            TopRow = VBar.Value + 1 : Invalidate()
        End Sub

        Private Sub HScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HBar.ValueChanged
            LeftCol = HBar.Value + 1 : Invalidate()
        End Sub

        ' ---- Keyboard: typing edits the active cell; KeyUpEvent reports every key ----

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return (keyData And Keys.KeyCode) >= Keys.Left AndAlso (keyData And Keys.KeyCode) <= Keys.Down OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim r As Integer = ActiveCell.R1, c As Integer = ActiveCell.C1
            ' Only the arrow keys move the active cell, and F2 opens the editor. Shift with an
            ' arrow does not extend the selection, and Tab, Enter, Page Up and Page Down do
            ' nothing, unlike the OWC grid.
            Select Case e.KeyCode
                Case Keys.Up : r = Math.Max(1, r - 1)
                Case Keys.Down : r = Math.Min(Worksheet.MaxRows, r + 1)
                Case Keys.Left : c = Math.Max(1, c - 1)
                Case Keys.Right : c = Math.Min(Worksheet.MaxCols, c + 1)
                Case Keys.F2 : BeginEdit(ActiveCell.Text) : Return
                Case Else : Return
            End Select
            ActiveSheet.Cells(r, c).Select()
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not Char.IsControl(e.KeyChar) Then BeginEdit(e.KeyChar.ToString()) : e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            Dim shift As Integer = If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0)
            RaiseEvent KeyUpEvent(Me, New ISpreadsheetEventSink_KeyUpEvent With {.keyCode = e.KeyCode, .shift = shift})
        End Sub

        ''' <summary>StartEdit may refuse the edit; else a box over the active cell takes the text.</summary>
        Private Sub BeginEdit(ByVal text As String)
            Dim ev As New ISpreadsheetEventSink_StartEditEvent With {.selection = ActiveCell}
            RaiseEvent StartEdit(Me, ev)
            If ev.cancel.Value Then Return
            For Each rp As KeyValuePair(Of Integer, Integer) In VisibleRows()
                If rp.Key <> ActiveCell.R1 Then Continue For
                For Each cp As KeyValuePair(Of Integer, Integer) In VisibleCols()
                    If cp.Key = ActiveCell.C1 Then
                        Editor.SetBounds(cp.Value, rp.Value, ColW(cp.Key), RowH)
                        Editor.Text = text : Editor.Tag = ActiveCell
                        Editor.Visible = True : Editor.Focus() : Editor.SelectionStart = text.Length
                    End If
                Next
            Next
        End Sub

        Private Sub CommitEdit()
            If Not Editor.Visible Then Return
            Editor.Visible = False
            CType(Editor.Tag, Range).Value = Editor.Text
            Focus()
        End Sub

        ''' <summary>A click on another control ends the edit as Enter does, leaving the focus there.</summary>
        Private Sub Editor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Editor.LostFocus
            If Editor.Visible Then Editor.Visible = False : CType(Editor.Tag, Range).Value = Editor.Text
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Editor.KeyDown
            If e.KeyCode = Keys.Enter Then
                CommitEdit() : e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Escape Then
                Editor.Visible = False : Focus() : e.SuppressKeyPress = True
            End If
        End Sub

        ' ---- Delete rows: the host may take over the command (10006) ----

        Private Sub DeleteRows_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' CommandBeforeExecute is raised only for this one command, whereas the OWC control
            ' raises it before each of its commands.
            Dim ev As New ISpreadsheetEventSink_CommandBeforeExecuteEvent With {.command = 10006}
            RaiseEvent CommandBeforeExecute(Me, ev)
            If Not ev.cancel.Value Then Selection.EntireRow.Delete()
            Invalidate()
        End Sub
    End Class
End Namespace
