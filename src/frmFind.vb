''' <summary>
''' A find dialog that searches the spreadsheet control in xlo for the typed text and then steps
''' forward or backward through matches from the active cell; What is read when the form loads, xlo
''' must be set before any button is used, and each button hands focus back to the main form.
''' </summary>
Public Class frmFind

  Dim bEnableNext As Boolean
  Public xlo As AxOWC11.AxSpreadsheet
  Public What As String

  Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    flIgnoreCase.Checked = True
    flWhole.Checked = True
    bEnableNext = False
    bNext.Enabled = False
    bPrev.Enabled = False
    tWhat.Text = What
    tWhat.SelectAll()
  End Sub

  Private Sub bFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFind.Click
    ' Whole-word is negated before the call; Next and Previous stay enabled only when this search
    ' reports a match.
    bEnableNext = mdlCommon.FindValueEmbedded(xlo, tWhat.Text, flIgnoreCase.Checked, Not flWhole.Checked)
    bNext.Enabled = bEnableNext
    bPrev.Enabled = bEnableNext
    My.Forms.frmMain.Activate()
  End Sub

  Private Sub bNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNext.Click
    ' Searching starts from the active cell; when nothing is found the selection is left
    ' unchanged.
    Dim found As Object = xlo.ActiveSheet.Cells.FindNext(xlo.ActiveCell)
    If found IsNot Nothing Then found.Select()
    My.Forms.frmMain.Activate()
  End Sub

  Private Sub bPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bPrev.Click
    Dim found As Object = xlo.ActiveSheet.Cells.FindPrevious(xlo.ActiveCell)
    If found IsNot Nothing Then found.Select()
    My.Forms.frmMain.Activate()
  End Sub
End Class
