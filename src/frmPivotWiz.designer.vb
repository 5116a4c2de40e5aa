<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPivotWiz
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPivotWiz))
        Me.tc1 = New System.Windows.Forms.TabControl
        Me.pgSettings = New System.Windows.Forms.TabPage
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.rbIgnore = New System.Windows.Forms.RadioButton
        Me.rbError = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.bBuild = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lbValues2 = New System.Windows.Forms.CheckedListBox
        Me.cbxFilter2 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lbValues1 = New System.Windows.Forms.CheckedListBox
        Me.cbxFilter1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.AxMsg1 = New AxMSMAPI.AxMAPIMessages
        Me.AxSession1 = New AxMSMAPI.AxMAPISession
        Me.tValueTitle2 = New System.Windows.Forms.TextBox
        Me.cbxValue2 = New System.Windows.Forms.ComboBox
        Me.cbxGroup2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tValueTitle1 = New System.Windows.Forms.TextBox
        Me.cbxValue1 = New System.Windows.Forms.ComboBox
        Me.tGroupTitle1 = New System.Windows.Forms.TextBox
        Me.cbxGroup1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cbxFunction = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tCommentNA = New System.Windows.Forms.TextBox
        Me.tCommentNeg = New System.Windows.Forms.TextBox
        Me.tCommentZero = New System.Windows.Forms.TextBox
        Me.tCommentPos = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tCommentsTitle = New System.Windows.Forms.TextBox
        Me.tPercentageTitle = New System.Windows.Forms.TextBox
        Me.tDifferenceTitle = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.flComment = New System.Windows.Forms.CheckBox
        Me.flPercentage = New System.Windows.Forms.CheckBox
        Me.flDifference = New System.Windows.Forms.CheckBox
        Me.pgResult = New System.Windows.Forms.TabPage
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.Label19 = New System.Windows.Forms.Label
        Me.bMail1 = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bPrint1 = New System.Windows.Forms.Button
        Me.bHideShow1 = New System.Windows.Forms.Button
        Me.bSave1 = New System.Windows.Forms.Button
        Me.AxSpreadsheet1 = New AxOWC11.AxSpreadsheet
        Me.ttOpen1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.tc1.SuspendLayout()
        Me.pgSettings.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AxMsg1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxSession1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pgResult.SuspendLayout()
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tc1
        '
        Me.tc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tc1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tc1.Controls.Add(Me.pgSettings)
        Me.tc1.Controls.Add(Me.pgResult)
        Me.tc1.Location = New System.Drawing.Point(5, 4)
        Me.tc1.Multiline = True
        Me.tc1.Name = "tc1"
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(795, 451)
        Me.tc1.TabIndex = 0
        '
        'pgSettings
        '
        Me.pgSettings.Controls.Add(Me.ProgressBar1)
        Me.pgSettings.Controls.Add(Me.rbIgnore)
        Me.pgSettings.Controls.Add(Me.rbError)
        Me.pgSettings.Controls.Add(Me.Label16)
        Me.pgSettings.Controls.Add(Me.bBuild)
        Me.pgSettings.Controls.Add(Me.TableLayoutPanel1)
        Me.pgSettings.Location = New System.Drawing.Point(4, 25)
        Me.pgSettings.Name = "pgSettings"
        Me.pgSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.pgSettings.Size = New System.Drawing.Size(787, 422)
        Me.pgSettings.TabIndex = 0
        Me.pgSettings.Text = "Settings"
        Me.pgSettings.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 397)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(190, 16)
        Me.ProgressBar1.TabIndex = 17
        Me.ProgressBar1.Visible = False
        '
        'rbIgnore
        '
        Me.rbIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rbIgnore.AutoSize = True
        Me.rbIgnore.Location = New System.Drawing.Point(455, 398)
        Me.rbIgnore.Name = "rbIgnore"
        Me.rbIgnore.Size = New System.Drawing.Size(151, 17)
        Me.rbIgnore.TabIndex = 16
        Me.rbIgnore.TabStop = True
        Me.rbIgnore.Text = "Ignore Value and Continue"
        Me.rbIgnore.UseVisualStyleBackColor = True
        '
        'rbError
        '
        Me.rbError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rbError.AutoSize = True
        Me.rbError.Checked = True
        Me.rbError.Location = New System.Drawing.Point(343, 398)
        Me.rbError.Name = "rbError"
        Me.rbError.Size = New System.Drawing.Size(94, 17)
        Me.rbError.TabIndex = 15
        Me.rbError.TabStop = True
        Me.rbError.Text = "Stop with Error"
        Me.rbError.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(198, 400)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(135, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "On Invalid Numeric Values:"
        '
        'bBuild
        '
        Me.bBuild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bBuild.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bBuild.Location = New System.Drawing.Point(690, 394)
        Me.bBuild.Name = "bBuild"
        Me.bBuild.Size = New System.Drawing.Size(93, 25)
        Me.bBuild.TabIndex = 13
        Me.bBuild.Text = "Build Table"
        Me.bBuild.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(785, 390)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.lbValues2)
        Me.GroupBox3.Controls.Add(Me.cbxFilter2)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.lbValues1)
        Me.GroupBox3.Controls.Add(Me.cbxFilter1)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 120)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(386, 267)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Filtering Options"
        '
        'lbValues2
        '
        Me.lbValues2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbValues2.CheckOnClick = True
        Me.lbValues2.FormattingEnabled = True
        Me.lbValues2.Location = New System.Drawing.Point(92, 167)
        Me.lbValues2.Name = "lbValues2"
        Me.lbValues2.ScrollAlwaysVisible = True
        Me.lbValues2.Size = New System.Drawing.Size(283, 94)
        Me.lbValues2.Sorted = True
        Me.lbValues2.TabIndex = 9
        Me.lbValues2.ThreeDCheckBoxes = True
        '
        'cbxFilter2
        '
        Me.cbxFilter2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbxFilter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFilter2.FormattingEnabled = True
        Me.cbxFilter2.Location = New System.Drawing.Point(92, 140)
        Me.cbxFilter2.Name = "cbxFilter2"
        Me.cbxFilter2.Size = New System.Drawing.Size(283, 21)
        Me.cbxFilter2.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label17.Location = New System.Drawing.Point(9, 169)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Include Values:"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label18.Location = New System.Drawing.Point(9, 143)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Sheet2:"
        '
        'lbValues1
        '
        Me.lbValues1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbValues1.CheckOnClick = True
        Me.lbValues1.FormattingEnabled = True
        Me.lbValues1.Location = New System.Drawing.Point(91, 36)
        Me.lbValues1.Name = "lbValues1"
        Me.lbValues1.ScrollAlwaysVisible = True
        Me.lbValues1.Size = New System.Drawing.Size(283, 94)
        Me.lbValues1.Sorted = True
        Me.lbValues1.TabIndex = 5
        Me.lbValues1.ThreeDCheckBoxes = True
        '
        'cbxFilter1
        '
        Me.cbxFilter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFilter1.FormattingEnabled = True
        Me.cbxFilter1.Location = New System.Drawing.Point(91, 14)
        Me.cbxFilter1.Name = "cbxFilter1"
        Me.cbxFilter1.Size = New System.Drawing.Size(283, 21)
        Me.cbxFilter1.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Include Values:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Sheet1:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.AxMsg1)
        Me.GroupBox2.Controls.Add(Me.AxSession1)
        Me.GroupBox2.Controls.Add(Me.tValueTitle2)
        Me.GroupBox2.Controls.Add(Me.cbxValue2)
        Me.GroupBox2.Controls.Add(Me.cbxGroup2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(395, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(387, 111)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Spreadsheet 2"
        '
        'AxMsg1
        '
        Me.AxMsg1.Enabled = True
        Me.AxMsg1.Location = New System.Drawing.Point(250, 28)
        Me.AxMsg1.Name = "AxMsg1"
        Me.AxMsg1.OcxState = CType(resources.GetObject("AxMsg1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMsg1.Size = New System.Drawing.Size(38, 38)
        Me.AxMsg1.TabIndex = 40
        '
        'AxSession1
        '
        Me.AxSession1.Enabled = True
        Me.AxSession1.Location = New System.Drawing.Point(283, 28)
        Me.AxSession1.Name = "AxSession1"
        Me.AxSession1.OcxState = CType(resources.GetObject("AxSession1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSession1.Size = New System.Drawing.Size(38, 38)
        Me.AxSession1.TabIndex = 41
        '
        'tValueTitle2
        '
        Me.tValueTitle2.Location = New System.Drawing.Point(91, 83)
        Me.tValueTitle2.Name = "tValueTitle2"
        Me.tValueTitle2.Size = New System.Drawing.Size(283, 20)
        Me.tValueTitle2.TabIndex = 7
        '
        'cbxValue2
        '
        Me.cbxValue2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxValue2.FormattingEnabled = True
        Me.cbxValue2.Location = New System.Drawing.Point(91, 60)
        Me.cbxValue2.Name = "cbxValue2"
        Me.cbxValue2.Size = New System.Drawing.Size(283, 21)
        Me.cbxValue2.TabIndex = 6
        '
        'cbxGroup2
        '
        Me.cbxGroup2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroup2.FormattingEnabled = True
        Me.cbxGroup2.Location = New System.Drawing.Point(91, 14)
        Me.cbxGroup2.Name = "cbxGroup2"
        Me.cbxGroup2.Size = New System.Drawing.Size(283, 21)
        Me.cbxGroup2.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Output Title:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Value Column:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Group Column:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.tValueTitle1)
        Me.GroupBox1.Controls.Add(Me.cbxValue1)
        Me.GroupBox1.Controls.Add(Me.tGroupTitle1)
        Me.GroupBox1.Controls.Add(Me.cbxGroup1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 111)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Spreadsheet 1"
        '
        'tValueTitle1
        '
        Me.tValueTitle1.Location = New System.Drawing.Point(91, 83)
        Me.tValueTitle1.Name = "tValueTitle1"
        Me.tValueTitle1.Size = New System.Drawing.Size(283, 20)
        Me.tValueTitle1.TabIndex = 7
        '
        'cbxValue1
        '
        Me.cbxValue1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxValue1.FormattingEnabled = True
        Me.cbxValue1.Location = New System.Drawing.Point(91, 60)
        Me.cbxValue1.Name = "cbxValue1"
        Me.cbxValue1.Size = New System.Drawing.Size(283, 21)
        Me.cbxValue1.TabIndex = 6
        '
        'tGroupTitle1
        '
        Me.tGroupTitle1.Location = New System.Drawing.Point(91, 37)
        Me.tGroupTitle1.Name = "tGroupTitle1"
        Me.tGroupTitle1.Size = New System.Drawing.Size(283, 20)
        Me.tGroupTitle1.TabIndex = 5
        '
        'cbxGroup1
        '
        Me.cbxGroup1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroup1.FormattingEnabled = True
        Me.cbxGroup1.Location = New System.Drawing.Point(91, 14)
        Me.cbxGroup1.Name = "cbxGroup1"
        Me.cbxGroup1.Size = New System.Drawing.Size(283, 21)
        Me.cbxGroup1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Output Title:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Output Title:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Value Column:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Group Column:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.cbxFunction)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.tCommentNA)
        Me.GroupBox4.Controls.Add(Me.tCommentNeg)
        Me.GroupBox4.Controls.Add(Me.tCommentZero)
        Me.GroupBox4.Controls.Add(Me.tCommentPos)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.tCommentsTitle)
        Me.GroupBox4.Controls.Add(Me.tPercentageTitle)
        Me.GroupBox4.Controls.Add(Me.tDifferenceTitle)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.flComment)
        Me.GroupBox4.Controls.Add(Me.flPercentage)
        Me.GroupBox4.Controls.Add(Me.flDifference)
        Me.GroupBox4.Location = New System.Drawing.Point(395, 120)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(387, 267)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Additional Settings"
        '
        'cbxFunction
        '
        Me.cbxFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFunction.FormattingEnabled = True
        Me.cbxFunction.Items.AddRange(New Object() {"Sum", "Count"})
        Me.cbxFunction.Location = New System.Drawing.Point(282, 234)
        Me.cbxFunction.Name = "cbxFunction"
        Me.cbxFunction.Size = New System.Drawing.Size(92, 21)
        Me.cbxFunction.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.Location = New System.Drawing.Point(173, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Aggregate Function:"
        '
        'tCommentNA
        '
        Me.tCommentNA.Location = New System.Drawing.Point(91, 175)
        Me.tCommentNA.Name = "tCommentNA"
        Me.tCommentNA.Size = New System.Drawing.Size(283, 20)
        Me.tCommentNA.TabIndex = 18
        Me.tCommentNA.Text = "Reference Not Found"
        '
        'tCommentNeg
        '
        Me.tCommentNeg.Location = New System.Drawing.Point(91, 152)
        Me.tCommentNeg.Name = "tCommentNeg"
        Me.tCommentNeg.Size = New System.Drawing.Size(283, 20)
        Me.tCommentNeg.TabIndex = 17
        Me.tCommentNeg.Text = "Underpaid"
        '
        'tCommentZero
        '
        Me.tCommentZero.Location = New System.Drawing.Point(91, 130)
        Me.tCommentZero.Name = "tCommentZero"
        Me.tCommentZero.Size = New System.Drawing.Size(283, 20)
        Me.tCommentZero.TabIndex = 16
        Me.tCommentZero.Text = "Paid"
        '
        'tCommentPos
        '
        Me.tCommentPos.Location = New System.Drawing.Point(91, 108)
        Me.tCommentPos.Name = "tCommentPos"
        Me.tCommentPos.Size = New System.Drawing.Size(283, 20)
        Me.tCommentPos.TabIndex = 15
        Me.tCommentPos.Text = "Overpaid"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.Location = New System.Drawing.Point(56, 178)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 13)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "N/A"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.Location = New System.Drawing.Point(64, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "<0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.Location = New System.Drawing.Point(64, 133)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(19, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "=0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.Location = New System.Drawing.Point(64, 111)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = ">0"
        '
        'tCommentsTitle
        '
        Me.tCommentsTitle.Location = New System.Drawing.Point(91, 79)
        Me.tCommentsTitle.Name = "tCommentsTitle"
        Me.tCommentsTitle.Size = New System.Drawing.Size(283, 20)
        Me.tCommentsTitle.TabIndex = 10
        Me.tCommentsTitle.Text = "COMMENT"
        '
        'tPercentageTitle
        '
        Me.tPercentageTitle.Location = New System.Drawing.Point(91, 56)
        Me.tPercentageTitle.Name = "tPercentageTitle"
        Me.tPercentageTitle.Size = New System.Drawing.Size(283, 20)
        Me.tPercentageTitle.TabIndex = 9
        Me.tPercentageTitle.Text = "PERCENTAGE"
        '
        'tDifferenceTitle
        '
        Me.tDifferenceTitle.Location = New System.Drawing.Point(91, 33)
        Me.tDifferenceTitle.Name = "tDifferenceTitle"
        Me.tDifferenceTitle.Size = New System.Drawing.Size(283, 20)
        Me.tDifferenceTitle.TabIndex = 8
        Me.tDifferenceTitle.Text = "DIFFERENCE"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(88, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Title"
        '
        'flComment
        '
        Me.flComment.AutoSize = True
        Me.flComment.Checked = True
        Me.flComment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.flComment.Location = New System.Drawing.Point(10, 81)
        Me.flComment.Name = "flComment"
        Me.flComment.Size = New System.Drawing.Size(78, 17)
        Me.flComment.TabIndex = 2
        Me.flComment.Text = "Comments:"
        Me.flComment.UseVisualStyleBackColor = True
        '
        'flPercentage
        '
        Me.flPercentage.AutoSize = True
        Me.flPercentage.Checked = True
        Me.flPercentage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.flPercentage.Location = New System.Drawing.Point(10, 58)
        Me.flPercentage.Name = "flPercentage"
        Me.flPercentage.Size = New System.Drawing.Size(81, 17)
        Me.flPercentage.TabIndex = 1
        Me.flPercentage.Text = "Percentage"
        Me.flPercentage.UseVisualStyleBackColor = True
        '
        'flDifference
        '
        Me.flDifference.AutoSize = True
        Me.flDifference.Checked = True
        Me.flDifference.CheckState = System.Windows.Forms.CheckState.Checked
        Me.flDifference.Location = New System.Drawing.Point(10, 35)
        Me.flDifference.Name = "flDifference"
        Me.flDifference.Size = New System.Drawing.Size(75, 17)
        Me.flDifference.TabIndex = 0
        Me.flDifference.Text = "Difference"
        Me.flDifference.UseVisualStyleBackColor = True
        '
        'pgResult
        '
        Me.pgResult.Controls.Add(Me.ProgressBar2)
        Me.pgResult.Controls.Add(Me.Label19)
        Me.pgResult.Controls.Add(Me.bMail1)
        Me.pgResult.Controls.Add(Me.bPrint1)
        Me.pgResult.Controls.Add(Me.bHideShow1)
        Me.pgResult.Controls.Add(Me.bSave1)
        Me.pgResult.Controls.Add(Me.AxSpreadsheet1)
        Me.pgResult.Location = New System.Drawing.Point(4, 25)
        Me.pgResult.Name = "pgResult"
        Me.pgResult.Padding = New System.Windows.Forms.Padding(3)
        Me.pgResult.Size = New System.Drawing.Size(787, 422)
        Me.pgResult.TabIndex = 1
        Me.pgResult.Text = "Pivot Table"
        Me.pgResult.UseVisualStyleBackColor = True
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar2.Location = New System.Drawing.Point(596, 0)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(190, 16)
        Me.ProgressBar2.TabIndex = 42
        Me.ProgressBar2.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.Location = New System.Drawing.Point(149, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(210, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Double click on record to see detail"
        '
        'bMail1
        '
        Me.bMail1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bMail1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bMail1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bMail1.ImageIndex = 5
        Me.bMail1.ImageList = Me.ImageList1
        Me.bMail1.Location = New System.Drawing.Point(76, 0)
        Me.bMail1.Name = "bMail1"
        Me.bMail1.Size = New System.Drawing.Size(26, 26)
        Me.bMail1.TabIndex = 40
        Me.ttOpen1.SetToolTip(Me.bMail1, "Send via E-mail")
        Me.bMail1.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "btnOpen.bmp")
        Me.ImageList1.Images.SetKeyName(1, "btnSave.bmp")
        Me.ImageList1.Images.SetKeyName(2, "calc.ico")
        Me.ImageList1.Images.SetKeyName(3, "btnHideShow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "btnPrint.bmp")
        Me.ImageList1.Images.SetKeyName(5, "btnEMail.bmp")
        '
        'bPrint1
        '
        Me.bPrint1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bPrint1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bPrint1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bPrint1.ImageIndex = 4
        Me.bPrint1.ImageList = Me.ImageList1
        Me.bPrint1.Location = New System.Drawing.Point(51, 0)
        Me.bPrint1.Name = "bPrint1"
        Me.bPrint1.Size = New System.Drawing.Size(26, 26)
        Me.bPrint1.TabIndex = 39
        Me.ttOpen1.SetToolTip(Me.bPrint1, "Print the Workseet")
        Me.bPrint1.UseVisualStyleBackColor = True
        '
        'bHideShow1
        '
        Me.bHideShow1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bHideShow1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bHideShow1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bHideShow1.ImageIndex = 3
        Me.bHideShow1.ImageList = Me.ImageList1
        Me.bHideShow1.Location = New System.Drawing.Point(26, 0)
        Me.bHideShow1.Name = "bHideShow1"
        Me.bHideShow1.Size = New System.Drawing.Size(26, 26)
        Me.bHideShow1.TabIndex = 38
        Me.ttOpen1.SetToolTip(Me.bHideShow1, "Hide/Show Rows/Columns")
        Me.bHideShow1.UseVisualStyleBackColor = True
        '
        'bSave1
        '
        Me.bSave1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bSave1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bSave1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSave1.ImageIndex = 1
        Me.bSave1.ImageList = Me.ImageList1
        Me.bSave1.Location = New System.Drawing.Point(1, 0)
        Me.bSave1.Name = "bSave1"
        Me.bSave1.Size = New System.Drawing.Size(26, 26)
        Me.bSave1.TabIndex = 37
        Me.ttOpen1.SetToolTip(Me.bSave1, "Save the Worksheet")
        Me.bSave1.UseVisualStyleBackColor = True
        '
        'AxSpreadsheet1
        '
        Me.AxSpreadsheet1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxSpreadsheet1.DataSource = Nothing
        Me.AxSpreadsheet1.Enabled = True
        Me.AxSpreadsheet1.Location = New System.Drawing.Point(1, 27)
        Me.AxSpreadsheet1.Name = "AxSpreadsheet1"
        Me.AxSpreadsheet1.OcxState = CType(resources.GetObject("AxSpreadsheet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSpreadsheet1.Size = New System.Drawing.Size(785, 396)
        Me.AxSpreadsheet1.TabIndex = 0
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "xls"
        Me.dlgSave.Filter = "MS Excel Files (*.xls)|*.xls"
        Me.dlgSave.RestoreDirectory = True
        Me.dlgSave.Title = "Save Workbook"
        '
        'frmPivotWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 458)
        Me.Controls.Add(Me.tc1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPivotWiz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pivot Table Wizard"
        Me.tc1.ResumeLayout(False)
        Me.pgSettings.ResumeLayout(False)
        Me.pgSettings.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.AxMsg1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxSession1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pgResult.ResumeLayout(False)
        Me.pgResult.PerformLayout()
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents pgSettings As System.Windows.Forms.TabPage
    Friend WithEvents pgResult As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tValueTitle1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxValue1 As System.Windows.Forms.ComboBox
    Friend WithEvents tGroupTitle1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tValueTitle2 As System.Windows.Forms.TextBox
    Friend WithEvents cbxValue2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lbValues1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cbxFilter1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents flComment As System.Windows.Forms.CheckBox
    Friend WithEvents flPercentage As System.Windows.Forms.CheckBox
    Friend WithEvents flDifference As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tCommentsTitle As System.Windows.Forms.TextBox
    Friend WithEvents tPercentageTitle As System.Windows.Forms.TextBox
    Friend WithEvents tDifferenceTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tCommentPos As System.Windows.Forms.TextBox
    Friend WithEvents tCommentNA As System.Windows.Forms.TextBox
    Friend WithEvents tCommentNeg As System.Windows.Forms.TextBox
    Friend WithEvents tCommentZero As System.Windows.Forms.TextBox
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents bMail1 As System.Windows.Forms.Button
    Friend WithEvents bPrint1 As System.Windows.Forms.Button
    Friend WithEvents bHideShow1 As System.Windows.Forms.Button
    Friend WithEvents bSave1 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ttOpen1 As System.Windows.Forms.ToolTip
    Friend WithEvents bBuild As System.Windows.Forms.Button
    Friend WithEvents rbIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents rbError As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents AxSession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents AxMsg1 As AxMSMAPI.AxMAPIMessages
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cbxFunction As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbValues2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cbxFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
End Class
