Imports System.Reflection
Imports Reconciliation.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Answers the program's message boxes and file dialogs while a test drives its forms,
''' and records what the message boxes said.</summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Public OpenFile As String
    Private WithEvents Clock As Timer

    ''' <summary>The program's main window, fresh for each test, as the program itself shows it.</summary>
    Public Function Main() As frmMain
        Messages.Clear() : Answer = DialogResult.Yes
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
        MyProject.Forms.frmMain = Nothing
        If Clock Is Nothing Then Clock = New Timer With {.Interval = 50, .Enabled = True}
        Dim m As frmMain = MyProject.Forms.frmMain
        m.Show()
        Application.DoEvents()
        Return m
    End Function

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf f.GetType().Name = "DialogForm" Then
                ' The file dialog: the file name typed into its editable box, then Open or Save.
                Dim all As New List(Of Control)
                Dim stack As New Stack(Of Control)({f})
                Do While stack.Count > 0
                    For Each c As Control In stack.Pop().Controls
                        all.Add(c) : stack.Push(c)
                    Next
                Loop
                all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = OpenFile
                all.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
            End If
        Next
    End Sub
End Module
