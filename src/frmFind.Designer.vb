<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFind))
    Me.Label1 = New System.Windows.Forms.Label
    Me.tWhat = New System.Windows.Forms.TextBox
    Me.flIgnoreCase = New System.Windows.Forms.CheckBox
    Me.flWhole = New System.Windows.Forms.CheckBox
    Me.bFind = New System.Windows.Forms.Button
    Me.bNext = New System.Windows.Forms.Button
    Me.bPrev = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 18)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(30, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Find:"
    '
    'tWhat
    '
    Me.tWhat.Location = New System.Drawing.Point(47, 15)
    Me.tWhat.Name = "tWhat"
    Me.tWhat.Size = New System.Drawing.Size(303, 20)
    Me.tWhat.TabIndex = 1
    '
    'flIgnoreCase
    '
    Me.flIgnoreCase.AutoSize = True
    Me.flIgnoreCase.Location = New System.Drawing.Point(15, 50)
    Me.flIgnoreCase.Name = "flIgnoreCase"
    Me.flIgnoreCase.Size = New System.Drawing.Size(83, 17)
    Me.flIgnoreCase.TabIndex = 2
    Me.flIgnoreCase.Text = "Ignore Case"
    Me.flIgnoreCase.UseVisualStyleBackColor = True
    '
    'flWhole
    '
    Me.flWhole.AutoSize = True
    Me.flWhole.Location = New System.Drawing.Point(15, 73)
    Me.flWhole.Name = "flWhole"
    Me.flWhole.Size = New System.Drawing.Size(77, 17)
    Me.flWhole.TabIndex = 3
    Me.flWhole.Text = "Whole Cell"
    Me.flWhole.UseVisualStyleBackColor = True
    '
    'bFind
    '
    Me.bFind.Location = New System.Drawing.Point(107, 127)
    Me.bFind.Name = "bFind"
    Me.bFind.Size = New System.Drawing.Size(77, 24)
    Me.bFind.TabIndex = 4
    Me.bFind.Text = "Find"
    Me.bFind.UseVisualStyleBackColor = True
    '
    'bNext
    '
    Me.bNext.Location = New System.Drawing.Point(190, 127)
    Me.bNext.Name = "bNext"
    Me.bNext.Size = New System.Drawing.Size(77, 24)
    Me.bNext.TabIndex = 5
    Me.bNext.Text = "Next"
    Me.bNext.UseVisualStyleBackColor = True
    '
    'bPrev
    '
    Me.bPrev.Location = New System.Drawing.Point(273, 127)
    Me.bPrev.Name = "bPrev"
    Me.bPrev.Size = New System.Drawing.Size(77, 24)
    Me.bPrev.TabIndex = 6
    Me.bPrev.Text = "Previous"
    Me.bPrev.UseVisualStyleBackColor = True
    '
    'frmFind
    '
    Me.AcceptButton = Me.bFind
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(365, 163)
    Me.Controls.Add(Me.bPrev)
    Me.Controls.Add(Me.bNext)
    Me.Controls.Add(Me.bFind)
    Me.Controls.Add(Me.flWhole)
    Me.Controls.Add(Me.flIgnoreCase)
    Me.Controls.Add(Me.tWhat)
    Me.Controls.Add(Me.Label1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmFind"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Find Value"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents tWhat As System.Windows.Forms.TextBox
  Friend WithEvents flIgnoreCase As System.Windows.Forms.CheckBox
  Friend WithEvents flWhole As System.Windows.Forms.CheckBox
  Friend WithEvents bFind As System.Windows.Forms.Button
  Friend WithEvents bNext As System.Windows.Forms.Button
  Friend WithEvents bPrev As System.Windows.Forms.Button
End Class
