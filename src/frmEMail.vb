''' <summary>
''' Modal dialog whose OK and Cancel buttons each set the matching DialogResult and close it, and
''' whose eBody text box is emptied on load.
''' </summary>
Public Class frmEMail

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The caller of ShowDialog reads this result to tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmEMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        eBody.Text = ""
    End Sub
End Class
