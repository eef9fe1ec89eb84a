Partial Class EditCoverHeaderPolicyForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditCoverHeaderPolicyForm))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.PreviewGroupBox = New System.Windows.Forms.GroupBox
        Me.Tern1 = New SubSystems.TE.Tern
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.coverWarningLabel = New System.Windows.Forms.Label
        Me.backColorCoverButton = New System.Windows.Forms.Button
        Me.coverBackgroundPictureBox = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.logoCoverButton = New System.Windows.Forms.Button
        Me.coverLogoFileNameTextBox = New System.Windows.Forms.TextBox
        Me.coverIncludeLogoCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.AlignmentGroupBox = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.coverToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.coverLeftToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.coverCenterToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.coverRightToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.coverJustifyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel
        Me.FontGroupBox = New System.Windows.Forms.GroupBox
        Me.fontCoverButton = New System.Windows.Forms.Button
        Me.fontCoverLabel = New System.Windows.Forms.Label
        Me.paraCoverComboBox = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Tern2 = New SubSystems.TE.Tern
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.headerWarningLabel = New System.Windows.Forms.Label
        Me.backColorHeaderButton = New System.Windows.Forms.Button
        Me.headerBackgroundPictureBox = New System.Windows.Forms.PictureBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.logoHeaderButton = New System.Windows.Forms.Button
        Me.headerLogoFileNameTextBox = New System.Windows.Forms.TextBox
        Me.headerIncludeLogoCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.headerToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel
        Me.headerLeftToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel
        Me.headerCenterToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel
        Me.headerRightToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel
        Me.headerJustifyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel10 = New System.Windows.Forms.ToolStripLabel
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.fontHeaderButton = New System.Windows.Forms.Button
        Me.fontHeaderLabel = New System.Windows.Forms.Label
        Me.paraHeaderComboBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage7 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.logoPolicyButton = New System.Windows.Forms.Button
        Me.PolicyLogoFileNameTextBox = New System.Windows.Forms.TextBox
        Me.PolicyIncludeLogoCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Tern3 = New SubSystems.TE.Tern
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.policyToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel11 = New System.Windows.Forms.ToolStripLabel
        Me.policyLeftToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel12 = New System.Windows.Forms.ToolStripLabel
        Me.policyCenterToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel13 = New System.Windows.Forms.ToolStripLabel
        Me.policyRightToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel14 = New System.Windows.Forms.ToolStripLabel
        Me.policyJustifyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel15 = New System.Windows.Forms.ToolStripLabel
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.fontPolicyButton = New System.Windows.Forms.Button
        Me.fontPolicyLabel = New System.Windows.Forms.Label
        Me.titleFldsPolicyComboBox = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.pageStyleComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.okButton = New System.Windows.Forms.Button
        Me.cancelButton = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.PreviewGroupBox.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.coverBackgroundPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.AlignmentGroupBox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.coverToolStrip.SuspendLayout()
        Me.FontGroupBox.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.headerBackgroundPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.headerToolStrip.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.policyToolStrip.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel2)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(299, 548)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(299, 548)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(299, 513)
        Me.TabControl1.TabIndex = 15
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(297, 511)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.ToolTip = "Page"
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 42)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 2
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(297, 469)
        Me.TabControl2.TabIndex = 13
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage5, Me.TabPage6, Me.TabPage7})
        Me.TabControl2.TextTips = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.PreviewGroupBox)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(295, 444)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Title = "Cover page"
        Me.TabPage5.ToolTip = "Page"
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Controls.Add(Me.Tern1)
        Me.PreviewGroupBox.Location = New System.Drawing.Point(298, 9)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(375, 423)
        Me.PreviewGroupBox.TabIndex = 4
        Me.PreviewGroupBox.TabStop = False
        Me.PreviewGroupBox.Text = "Preview"
        '
        'Tern1
        '
        Me.Tern1.BorderMargin = True
        Me.Tern1.Command = 0
        Me.Tern1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Tern1.Data = ""
        Me.Tern1.DictPath = ""
        Me.Tern1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tern1.DoClassCleanup = False
        Me.Tern1.DocX = Nothing
        Me.Tern1.FittedView = True
        Me.Tern1.HorzScrollBar = False
        Me.Tern1.HtmlAddOnKey = ""
        Me.Tern1.InServer = False
        Me.Tern1.InWebPage = False
        Me.Tern1.Location = New System.Drawing.Point(3, 17)
        Me.Tern1.Name = "Tern1"
        Me.Tern1.PageMode = True
        Me.Tern1.PrintViewMode = True
        Me.Tern1.ReadOnlyMode = False
        Me.Tern1.RTFOutput = True
        Me.Tern1.ShowRuler = False
        Me.Tern1.ShowStatusBar = False
        Me.Tern1.ShowToolBar = False
        Me.Tern1.ShowVertRuler = False
        Me.Tern1.Size = New System.Drawing.Size(369, 403)
        Me.Tern1.SpellTimeDllFolder = ""
        Me.Tern1.SpellTimeKey = ""
        Me.Tern1.TabIndex = 1
        Me.Tern1.TernKey = ""
        Me.Tern1.UseWindow = True
        Me.Tern1.VertScrollBar = False
        Me.Tern1.WordWrap = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.coverWarningLabel)
        Me.GroupBox3.Controls.Add(Me.backColorCoverButton)
        Me.GroupBox3.Controls.Add(Me.coverBackgroundPictureBox)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 322)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(275, 110)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Background"
        '
        'coverWarningLabel
        '
        Me.coverWarningLabel.Location = New System.Drawing.Point(11, 18)
        Me.coverWarningLabel.Name = "coverWarningLabel"
        Me.coverWarningLabel.Size = New System.Drawing.Size(248, 46)
        Me.coverWarningLabel.TabIndex = 4
        Me.coverWarningLabel.Text = "Warning: This background color is applied to all the pages in final handbook." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Except for HTML handbook)"
        '
        'backColorCoverButton
        '
        Me.backColorCoverButton.Location = New System.Drawing.Point(224, 76)
        Me.backColorCoverButton.Name = "backColorCoverButton"
        Me.backColorCoverButton.Size = New System.Drawing.Size(35, 20)
        Me.backColorCoverButton.TabIndex = 3
        Me.backColorCoverButton.Text = "..."
        Me.backColorCoverButton.UseVisualStyleBackColor = True
        '
        'coverBackgroundPictureBox
        '
        Me.coverBackgroundPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.coverBackgroundPictureBox.Location = New System.Drawing.Point(14, 76)
        Me.coverBackgroundPictureBox.Name = "coverBackgroundPictureBox"
        Me.coverBackgroundPictureBox.Size = New System.Drawing.Size(85, 20)
        Me.coverBackgroundPictureBox.TabIndex = 0
        Me.coverBackgroundPictureBox.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.logoCoverButton)
        Me.GroupBox2.Controls.Add(Me.coverLogoFileNameTextBox)
        Me.GroupBox2.Controls.Add(Me.coverIncludeLogoCheckBox)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 231)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 85)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logo"
        '
        'logoCoverButton
        '
        Me.logoCoverButton.Location = New System.Drawing.Point(224, 49)
        Me.logoCoverButton.Name = "logoCoverButton"
        Me.logoCoverButton.Size = New System.Drawing.Size(35, 20)
        Me.logoCoverButton.TabIndex = 2
        Me.logoCoverButton.Text = "..."
        Me.logoCoverButton.UseVisualStyleBackColor = True
        '
        'coverLogoFileNameTextBox
        '
        Me.coverLogoFileNameTextBox.Location = New System.Drawing.Point(14, 48)
        Me.coverLogoFileNameTextBox.Name = "coverLogoFileNameTextBox"
        Me.coverLogoFileNameTextBox.ReadOnly = True
        Me.coverLogoFileNameTextBox.Size = New System.Drawing.Size(204, 21)
        Me.coverLogoFileNameTextBox.TabIndex = 1
        '
        'coverIncludeLogoCheckBox
        '
        Me.coverIncludeLogoCheckBox.AutoSize = True
        Me.coverIncludeLogoCheckBox.Location = New System.Drawing.Point(14, 25)
        Me.coverIncludeLogoCheckBox.Name = "coverIncludeLogoCheckBox"
        Me.coverIncludeLogoCheckBox.Size = New System.Drawing.Size(84, 17)
        Me.coverIncludeLogoCheckBox.TabIndex = 0
        Me.coverIncludeLogoCheckBox.Text = "Include logo"
        Me.coverIncludeLogoCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AlignmentGroupBox)
        Me.GroupBox1.Controls.Add(Me.FontGroupBox)
        Me.GroupBox1.Controls.Add(Me.paraCoverComboBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(275, 216)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Text"
        '
        'AlignmentGroupBox
        '
        Me.AlignmentGroupBox.Controls.Add(Me.Panel1)
        Me.AlignmentGroupBox.Location = New System.Drawing.Point(14, 140)
        Me.AlignmentGroupBox.Name = "AlignmentGroupBox"
        Me.AlignmentGroupBox.Size = New System.Drawing.Size(245, 65)
        Me.AlignmentGroupBox.TabIndex = 4
        Me.AlignmentGroupBox.TabStop = False
        Me.AlignmentGroupBox.Text = "Alignment"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.coverToolStrip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(239, 45)
        Me.Panel1.TabIndex = 0
        '
        'coverToolStrip
        '
        Me.coverToolStrip.AutoSize = False
        Me.coverToolStrip.BackColor = System.Drawing.Color.White
        Me.coverToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.coverToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.coverToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.coverLeftToolStripButton, Me.ToolStripLabel1, Me.coverCenterToolStripButton, Me.ToolStripLabel2, Me.coverRightToolStripButton, Me.ToolStripLabel3, Me.coverJustifyToolStripButton, Me.ToolStripLabel5})
        Me.coverToolStrip.Location = New System.Drawing.Point(9, 10)
        Me.coverToolStrip.Name = "coverToolStrip"
        Me.coverToolStrip.Size = New System.Drawing.Size(220, 25)
        Me.coverToolStrip.TabIndex = 1
        Me.coverToolStrip.Text = "ToolStrip1"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel4.Text = "  "
        '
        'coverLeftToolStripButton
        '
        Me.coverLeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.coverLeftToolStripButton.Image = CType(resources.GetObject("coverLeftToolStripButton.Image"), System.Drawing.Image)
        Me.coverLeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.coverLeftToolStripButton.Name = "coverLeftToolStripButton"
        Me.coverLeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.coverLeftToolStripButton.Text = "ToolStripButton1"
        Me.coverLeftToolStripButton.ToolTipText = "Cover Left"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel1.Text = "       "
        '
        'coverCenterToolStripButton
        '
        Me.coverCenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.coverCenterToolStripButton.Image = CType(resources.GetObject("coverCenterToolStripButton.Image"), System.Drawing.Image)
        Me.coverCenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.coverCenterToolStripButton.Name = "coverCenterToolStripButton"
        Me.coverCenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.coverCenterToolStripButton.Text = "ToolStripButton2"
        Me.coverCenterToolStripButton.ToolTipText = "Cover Center"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel2.Text = "       "
        '
        'coverRightToolStripButton
        '
        Me.coverRightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.coverRightToolStripButton.Image = CType(resources.GetObject("coverRightToolStripButton.Image"), System.Drawing.Image)
        Me.coverRightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.coverRightToolStripButton.Name = "coverRightToolStripButton"
        Me.coverRightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.coverRightToolStripButton.Text = "ToolStripButton3"
        Me.coverRightToolStripButton.ToolTipText = "Cover Right"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel3.Text = "       "
        '
        'coverJustifyToolStripButton
        '
        Me.coverJustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.coverJustifyToolStripButton.Image = CType(resources.GetObject("coverJustifyToolStripButton.Image"), System.Drawing.Image)
        Me.coverJustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.coverJustifyToolStripButton.Name = "coverJustifyToolStripButton"
        Me.coverJustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.coverJustifyToolStripButton.Text = "ToolStripButton4"
        Me.coverJustifyToolStripButton.ToolTipText = "Cover Justify"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel5.Text = "  "
        '
        'FontGroupBox
        '
        Me.FontGroupBox.Controls.Add(Me.fontCoverButton)
        Me.FontGroupBox.Controls.Add(Me.fontCoverLabel)
        Me.FontGroupBox.Location = New System.Drawing.Point(14, 54)
        Me.FontGroupBox.Name = "FontGroupBox"
        Me.FontGroupBox.Size = New System.Drawing.Size(245, 80)
        Me.FontGroupBox.TabIndex = 3
        Me.FontGroupBox.TabStop = False
        Me.FontGroupBox.Text = "Font"
        '
        'fontCoverButton
        '
        Me.fontCoverButton.Location = New System.Drawing.Point(199, 40)
        Me.fontCoverButton.Name = "fontCoverButton"
        Me.fontCoverButton.Size = New System.Drawing.Size(35, 20)
        Me.fontCoverButton.TabIndex = 1
        Me.fontCoverButton.Text = "..."
        Me.fontCoverButton.UseVisualStyleBackColor = True
        '
        'fontCoverLabel
        '
        Me.fontCoverLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fontCoverLabel.Location = New System.Drawing.Point(14, 25)
        Me.fontCoverLabel.Name = "fontCoverLabel"
        Me.fontCoverLabel.Size = New System.Drawing.Size(179, 35)
        Me.fontCoverLabel.TabIndex = 0
        Me.fontCoverLabel.Text = "Label1"
        '
        'paraCoverComboBox
        '
        Me.paraCoverComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.paraCoverComboBox.FormattingEnabled = True
        Me.paraCoverComboBox.Location = New System.Drawing.Point(78, 23)
        Me.paraCoverComboBox.Name = "paraCoverComboBox"
        Me.paraCoverComboBox.Size = New System.Drawing.Size(181, 21)
        Me.paraCoverComboBox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Paragraph:"
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.GroupBox4)
        Me.TabPage6.Controls.Add(Me.GroupBox5)
        Me.TabPage6.Controls.Add(Me.GroupBox6)
        Me.TabPage6.Controls.Add(Me.GroupBox7)
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(1, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.Selected = False
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(295, 444)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Title = "Header page"
        Me.TabPage6.ToolTip = "Page"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Tern2)
        Me.GroupBox4.Location = New System.Drawing.Point(298, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(375, 423)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Preview"
        '
        'Tern2
        '
        Me.Tern2.BorderMargin = True
        Me.Tern2.Command = 0
        Me.Tern2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Tern2.Data = ""
        Me.Tern2.DictPath = ""
        Me.Tern2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tern2.DoClassCleanup = False
        Me.Tern2.DocX = Nothing
        Me.Tern2.FittedView = True
        Me.Tern2.HorzScrollBar = False
        Me.Tern2.HtmlAddOnKey = ""
        Me.Tern2.InServer = False
        Me.Tern2.InWebPage = False
        Me.Tern2.Location = New System.Drawing.Point(3, 17)
        Me.Tern2.Name = "Tern2"
        Me.Tern2.PageMode = True
        Me.Tern2.PrintViewMode = True
        Me.Tern2.ReadOnlyMode = False
        Me.Tern2.RTFOutput = True
        Me.Tern2.ShowRuler = False
        Me.Tern2.ShowStatusBar = False
        Me.Tern2.ShowToolBar = False
        Me.Tern2.ShowVertRuler = False
        Me.Tern2.Size = New System.Drawing.Size(369, 403)
        Me.Tern2.SpellTimeDllFolder = ""
        Me.Tern2.SpellTimeKey = ""
        Me.Tern2.TabIndex = 1
        Me.Tern2.TernKey = ""
        Me.Tern2.UseWindow = True
        Me.Tern2.VertScrollBar = False
        Me.Tern2.WordWrap = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.headerWarningLabel)
        Me.GroupBox5.Controls.Add(Me.backColorHeaderButton)
        Me.GroupBox5.Controls.Add(Me.headerBackgroundPictureBox)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 322)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(275, 110)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Background"
        '
        'headerWarningLabel
        '
        Me.headerWarningLabel.Location = New System.Drawing.Point(11, 18)
        Me.headerWarningLabel.Name = "headerWarningLabel"
        Me.headerWarningLabel.Size = New System.Drawing.Size(248, 46)
        Me.headerWarningLabel.TabIndex = 5
        Me.headerWarningLabel.Text = "Warning: This background color is applied to all the pages in final handbook." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Except for HTML handbook)"
        '
        'backColorHeaderButton
        '
        Me.backColorHeaderButton.Location = New System.Drawing.Point(224, 76)
        Me.backColorHeaderButton.Name = "backColorHeaderButton"
        Me.backColorHeaderButton.Size = New System.Drawing.Size(35, 20)
        Me.backColorHeaderButton.TabIndex = 3
        Me.backColorHeaderButton.Text = "..."
        Me.backColorHeaderButton.UseVisualStyleBackColor = True
        '
        'headerBackgroundPictureBox
        '
        Me.headerBackgroundPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.headerBackgroundPictureBox.Location = New System.Drawing.Point(14, 76)
        Me.headerBackgroundPictureBox.Name = "headerBackgroundPictureBox"
        Me.headerBackgroundPictureBox.Size = New System.Drawing.Size(85, 20)
        Me.headerBackgroundPictureBox.TabIndex = 0
        Me.headerBackgroundPictureBox.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.logoHeaderButton)
        Me.GroupBox6.Controls.Add(Me.headerLogoFileNameTextBox)
        Me.GroupBox6.Controls.Add(Me.headerIncludeLogoCheckBox)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 231)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(275, 85)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Logo"
        '
        'logoHeaderButton
        '
        Me.logoHeaderButton.Location = New System.Drawing.Point(224, 49)
        Me.logoHeaderButton.Name = "logoHeaderButton"
        Me.logoHeaderButton.Size = New System.Drawing.Size(35, 20)
        Me.logoHeaderButton.TabIndex = 2
        Me.logoHeaderButton.Text = "..."
        Me.logoHeaderButton.UseVisualStyleBackColor = True
        '
        'headerLogoFileNameTextBox
        '
        Me.headerLogoFileNameTextBox.Location = New System.Drawing.Point(14, 48)
        Me.headerLogoFileNameTextBox.Name = "headerLogoFileNameTextBox"
        Me.headerLogoFileNameTextBox.ReadOnly = True
        Me.headerLogoFileNameTextBox.Size = New System.Drawing.Size(204, 21)
        Me.headerLogoFileNameTextBox.TabIndex = 1
        '
        'headerIncludeLogoCheckBox
        '
        Me.headerIncludeLogoCheckBox.AutoSize = True
        Me.headerIncludeLogoCheckBox.Location = New System.Drawing.Point(14, 25)
        Me.headerIncludeLogoCheckBox.Name = "headerIncludeLogoCheckBox"
        Me.headerIncludeLogoCheckBox.Size = New System.Drawing.Size(84, 17)
        Me.headerIncludeLogoCheckBox.TabIndex = 0
        Me.headerIncludeLogoCheckBox.Text = "Include logo"
        Me.headerIncludeLogoCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Controls.Add(Me.paraHeaderComboBox)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(275, 216)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Text"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Panel4)
        Me.GroupBox8.Location = New System.Drawing.Point(14, 140)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(245, 65)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Alignment"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.headerToolStrip)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 17)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(239, 45)
        Me.Panel4.TabIndex = 1
        '
        'headerToolStrip
        '
        Me.headerToolStrip.AutoSize = False
        Me.headerToolStrip.BackColor = System.Drawing.Color.White
        Me.headerToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.headerToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.headerToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel6, Me.headerLeftToolStripButton, Me.ToolStripLabel7, Me.headerCenterToolStripButton, Me.ToolStripLabel8, Me.headerRightToolStripButton, Me.ToolStripLabel9, Me.headerJustifyToolStripButton, Me.ToolStripLabel10})
        Me.headerToolStrip.Location = New System.Drawing.Point(9, 10)
        Me.headerToolStrip.Name = "headerToolStrip"
        Me.headerToolStrip.Size = New System.Drawing.Size(220, 25)
        Me.headerToolStrip.TabIndex = 1
        Me.headerToolStrip.Text = "ToolStrip2"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel6.Text = "  "
        '
        'headerLeftToolStripButton
        '
        Me.headerLeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.headerLeftToolStripButton.Image = CType(resources.GetObject("headerLeftToolStripButton.Image"), System.Drawing.Image)
        Me.headerLeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.headerLeftToolStripButton.Name = "headerLeftToolStripButton"
        Me.headerLeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.headerLeftToolStripButton.Text = "ToolStripButton1"
        Me.headerLeftToolStripButton.ToolTipText = "Header Left"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel7.Text = "       "
        '
        'headerCenterToolStripButton
        '
        Me.headerCenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.headerCenterToolStripButton.Image = CType(resources.GetObject("headerCenterToolStripButton.Image"), System.Drawing.Image)
        Me.headerCenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.headerCenterToolStripButton.Name = "headerCenterToolStripButton"
        Me.headerCenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.headerCenterToolStripButton.Text = "ToolStripButton2"
        Me.headerCenterToolStripButton.ToolTipText = "Header Center"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel8.Text = "       "
        '
        'headerRightToolStripButton
        '
        Me.headerRightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.headerRightToolStripButton.Image = CType(resources.GetObject("headerRightToolStripButton.Image"), System.Drawing.Image)
        Me.headerRightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.headerRightToolStripButton.Name = "headerRightToolStripButton"
        Me.headerRightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.headerRightToolStripButton.Text = "ToolStripButton3"
        Me.headerRightToolStripButton.ToolTipText = "Header Right"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel9.Text = "       "
        '
        'headerJustifyToolStripButton
        '
        Me.headerJustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.headerJustifyToolStripButton.Image = CType(resources.GetObject("headerJustifyToolStripButton.Image"), System.Drawing.Image)
        Me.headerJustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.headerJustifyToolStripButton.Name = "headerJustifyToolStripButton"
        Me.headerJustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.headerJustifyToolStripButton.Text = "ToolStripButton4"
        Me.headerJustifyToolStripButton.ToolTipText = "Header Justify"
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel10.Text = "  "
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.fontHeaderButton)
        Me.GroupBox9.Controls.Add(Me.fontHeaderLabel)
        Me.GroupBox9.Location = New System.Drawing.Point(14, 54)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(245, 80)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Font"
        '
        'fontHeaderButton
        '
        Me.fontHeaderButton.Location = New System.Drawing.Point(199, 40)
        Me.fontHeaderButton.Name = "fontHeaderButton"
        Me.fontHeaderButton.Size = New System.Drawing.Size(35, 20)
        Me.fontHeaderButton.TabIndex = 1
        Me.fontHeaderButton.Text = "..."
        Me.fontHeaderButton.UseVisualStyleBackColor = True
        '
        'fontHeaderLabel
        '
        Me.fontHeaderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fontHeaderLabel.Location = New System.Drawing.Point(14, 25)
        Me.fontHeaderLabel.Name = "fontHeaderLabel"
        Me.fontHeaderLabel.Size = New System.Drawing.Size(179, 35)
        Me.fontHeaderLabel.TabIndex = 0
        Me.fontHeaderLabel.Text = "Label1"
        '
        'paraHeaderComboBox
        '
        Me.paraHeaderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.paraHeaderComboBox.FormattingEnabled = True
        Me.paraHeaderComboBox.Location = New System.Drawing.Point(78, 23)
        Me.paraHeaderComboBox.Name = "paraHeaderComboBox"
        Me.paraHeaderComboBox.Size = New System.Drawing.Size(181, 21)
        Me.paraHeaderComboBox.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Paragraph:"
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.GroupBox11)
        Me.TabPage7.Controls.Add(Me.GroupBox10)
        Me.TabPage7.Controls.Add(Me.GroupBox13)
        Me.TabPage7.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Location = New System.Drawing.Point(1, 24)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Size = New System.Drawing.Size(295, 444)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Title = "Policy page"
        Me.TabPage7.ToolTip = "Page"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label5)
        Me.GroupBox11.Controls.Add(Me.Label3)
        Me.GroupBox11.Controls.Add(Me.logoPolicyButton)
        Me.GroupBox11.Controls.Add(Me.PolicyLogoFileNameTextBox)
        Me.GroupBox11.Controls.Add(Me.PolicyIncludeLogoCheckBox)
        Me.GroupBox11.Location = New System.Drawing.Point(12, 231)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(275, 126)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Logo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Size (w x h) : 200 x 120 pixels"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "It will show in header on the right"
        '
        'logoPolicyButton
        '
        Me.logoPolicyButton.Location = New System.Drawing.Point(224, 49)
        Me.logoPolicyButton.Name = "logoPolicyButton"
        Me.logoPolicyButton.Size = New System.Drawing.Size(35, 20)
        Me.logoPolicyButton.TabIndex = 2
        Me.logoPolicyButton.Text = "..."
        Me.logoPolicyButton.UseVisualStyleBackColor = True
        '
        'PolicyLogoFileNameTextBox
        '
        Me.PolicyLogoFileNameTextBox.Location = New System.Drawing.Point(14, 48)
        Me.PolicyLogoFileNameTextBox.Name = "PolicyLogoFileNameTextBox"
        Me.PolicyLogoFileNameTextBox.ReadOnly = True
        Me.PolicyLogoFileNameTextBox.Size = New System.Drawing.Size(204, 21)
        Me.PolicyLogoFileNameTextBox.TabIndex = 1
        '
        'PolicyIncludeLogoCheckBox
        '
        Me.PolicyIncludeLogoCheckBox.AutoSize = True
        Me.PolicyIncludeLogoCheckBox.Location = New System.Drawing.Point(14, 25)
        Me.PolicyIncludeLogoCheckBox.Name = "PolicyIncludeLogoCheckBox"
        Me.PolicyIncludeLogoCheckBox.Size = New System.Drawing.Size(84, 17)
        Me.PolicyIncludeLogoCheckBox.TabIndex = 0
        Me.PolicyIncludeLogoCheckBox.Text = "Include logo"
        Me.PolicyIncludeLogoCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Tern3)
        Me.GroupBox10.Location = New System.Drawing.Point(298, 9)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(375, 410)
        Me.GroupBox10.TabIndex = 8
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Preview"
        '
        'Tern3
        '
        Me.Tern3.BorderMargin = True
        Me.Tern3.Command = 0
        Me.Tern3.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Tern3.Data = ""
        Me.Tern3.DictPath = ""
        Me.Tern3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tern3.DoClassCleanup = False
        Me.Tern3.DocX = Nothing
        Me.Tern3.FittedView = True
        Me.Tern3.HorzScrollBar = False
        Me.Tern3.HtmlAddOnKey = ""
        Me.Tern3.InServer = False
        Me.Tern3.InWebPage = False
        Me.Tern3.Location = New System.Drawing.Point(3, 17)
        Me.Tern3.Name = "Tern3"
        Me.Tern3.PageMode = True
        Me.Tern3.PrintViewMode = True
        Me.Tern3.ReadOnlyMode = False
        Me.Tern3.RTFOutput = True
        Me.Tern3.ShowRuler = False
        Me.Tern3.ShowStatusBar = False
        Me.Tern3.ShowToolBar = False
        Me.Tern3.ShowVertRuler = False
        Me.Tern3.Size = New System.Drawing.Size(369, 390)
        Me.Tern3.SpellTimeDllFolder = ""
        Me.Tern3.SpellTimeKey = ""
        Me.Tern3.TabIndex = 1
        Me.Tern3.TernKey = ""
        Me.Tern3.UseWindow = True
        Me.Tern3.VertScrollBar = False
        Me.Tern3.WordWrap = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.GroupBox14)
        Me.GroupBox13.Controls.Add(Me.GroupBox15)
        Me.GroupBox13.Controls.Add(Me.titleFldsPolicyComboBox)
        Me.GroupBox13.Controls.Add(Me.Label6)
        Me.GroupBox13.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(275, 216)
        Me.GroupBox13.TabIndex = 5
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Text"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Panel5)
        Me.GroupBox14.Location = New System.Drawing.Point(14, 140)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(245, 65)
        Me.GroupBox14.TabIndex = 4
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Alignment"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.policyToolStrip)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 17)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(239, 45)
        Me.Panel5.TabIndex = 1
        '
        'policyToolStrip
        '
        Me.policyToolStrip.AutoSize = False
        Me.policyToolStrip.BackColor = System.Drawing.Color.White
        Me.policyToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.policyToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.policyToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel11, Me.policyLeftToolStripButton, Me.ToolStripLabel12, Me.policyCenterToolStripButton, Me.ToolStripLabel13, Me.policyRightToolStripButton, Me.ToolStripLabel14, Me.policyJustifyToolStripButton, Me.ToolStripLabel15})
        Me.policyToolStrip.Location = New System.Drawing.Point(9, 10)
        Me.policyToolStrip.Name = "policyToolStrip"
        Me.policyToolStrip.Size = New System.Drawing.Size(220, 25)
        Me.policyToolStrip.TabIndex = 1
        Me.policyToolStrip.Text = "ToolStrip3"
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel11.Text = "  "
        '
        'policyLeftToolStripButton
        '
        Me.policyLeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.policyLeftToolStripButton.Image = CType(resources.GetObject("policyLeftToolStripButton.Image"), System.Drawing.Image)
        Me.policyLeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.policyLeftToolStripButton.Name = "policyLeftToolStripButton"
        Me.policyLeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.policyLeftToolStripButton.Text = "ToolStripButton1"
        Me.policyLeftToolStripButton.ToolTipText = "Policy Left"
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel12.Text = "       "
        '
        'policyCenterToolStripButton
        '
        Me.policyCenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.policyCenterToolStripButton.Image = CType(resources.GetObject("policyCenterToolStripButton.Image"), System.Drawing.Image)
        Me.policyCenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.policyCenterToolStripButton.Name = "policyCenterToolStripButton"
        Me.policyCenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.policyCenterToolStripButton.Text = "ToolStripButton2"
        Me.policyCenterToolStripButton.ToolTipText = "Policy Center"
        '
        'ToolStripLabel13
        '
        Me.ToolStripLabel13.Name = "ToolStripLabel13"
        Me.ToolStripLabel13.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel13.Text = "       "
        '
        'policyRightToolStripButton
        '
        Me.policyRightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.policyRightToolStripButton.Image = CType(resources.GetObject("policyRightToolStripButton.Image"), System.Drawing.Image)
        Me.policyRightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.policyRightToolStripButton.Name = "policyRightToolStripButton"
        Me.policyRightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.policyRightToolStripButton.Text = "ToolStripButton3"
        Me.policyRightToolStripButton.ToolTipText = "Policy Right"
        '
        'ToolStripLabel14
        '
        Me.ToolStripLabel14.Name = "ToolStripLabel14"
        Me.ToolStripLabel14.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel14.Text = "       "
        '
        'policyJustifyToolStripButton
        '
        Me.policyJustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.policyJustifyToolStripButton.Image = CType(resources.GetObject("policyJustifyToolStripButton.Image"), System.Drawing.Image)
        Me.policyJustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.policyJustifyToolStripButton.Name = "policyJustifyToolStripButton"
        Me.policyJustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.policyJustifyToolStripButton.Text = "ToolStripButton4"
        Me.policyJustifyToolStripButton.ToolTipText = "Policy Justify"
        '
        'ToolStripLabel15
        '
        Me.ToolStripLabel15.Name = "ToolStripLabel15"
        Me.ToolStripLabel15.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel15.Text = "  "
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.fontPolicyButton)
        Me.GroupBox15.Controls.Add(Me.fontPolicyLabel)
        Me.GroupBox15.Location = New System.Drawing.Point(14, 54)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(245, 80)
        Me.GroupBox15.TabIndex = 3
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Font"
        '
        'fontPolicyButton
        '
        Me.fontPolicyButton.Location = New System.Drawing.Point(199, 40)
        Me.fontPolicyButton.Name = "fontPolicyButton"
        Me.fontPolicyButton.Size = New System.Drawing.Size(35, 20)
        Me.fontPolicyButton.TabIndex = 1
        Me.fontPolicyButton.Text = "..."
        Me.fontPolicyButton.UseVisualStyleBackColor = True
        '
        'fontPolicyLabel
        '
        Me.fontPolicyLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fontPolicyLabel.Location = New System.Drawing.Point(14, 25)
        Me.fontPolicyLabel.Name = "fontPolicyLabel"
        Me.fontPolicyLabel.Size = New System.Drawing.Size(179, 35)
        Me.fontPolicyLabel.TabIndex = 0
        Me.fontPolicyLabel.Text = "Label1"
        '
        'titleFldsPolicyComboBox
        '
        Me.titleFldsPolicyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.titleFldsPolicyComboBox.FormattingEnabled = True
        Me.titleFldsPolicyComboBox.Location = New System.Drawing.Point(88, 23)
        Me.titleFldsPolicyComboBox.Name = "titleFldsPolicyComboBox"
        Me.titleFldsPolicyComboBox.Size = New System.Drawing.Size(171, 21)
        Me.titleFldsPolicyComboBox.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Title && Fields:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.pageStyleComboBox)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(297, 42)
        Me.Panel3.TabIndex = 12
        '
        'pageStyleComboBox
        '
        Me.pageStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pageStyleComboBox.FormattingEnabled = True
        Me.pageStyleComboBox.Location = New System.Drawing.Point(76, 11)
        Me.pageStyleComboBox.Name = "pageStyleComboBox"
        Me.pageStyleComboBox.Size = New System.Drawing.Size(127, 21)
        Me.pageStyleComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Page Style:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.okButton)
        Me.Panel2.Controls.Add(Me.cancelButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 513)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(299, 35)
        Me.Panel2.TabIndex = 4
        '
        'okButton
        '
        Me.okButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.okButton.Location = New System.Drawing.Point(166, 6)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(56, 23)
        Me.okButton.TabIndex = 3
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'cancelButton
        '
        Me.cancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cancelButton.Location = New System.Drawing.Point(228, 6)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(56, 23)
        Me.cancelButton.TabIndex = 2
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'EditCoverHeaderPolicyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(299, 548)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditCoverHeaderPolicyForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EditCoverHeaderPolicyForm"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.PreviewGroupBox.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.coverBackgroundPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.AlignmentGroupBox.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.coverToolStrip.ResumeLayout(False)
        Me.coverToolStrip.PerformLayout()
        Me.FontGroupBox.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.headerBackgroundPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.headerToolStrip.ResumeLayout(False)
        Me.headerToolStrip.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.policyToolStrip.ResumeLayout(False)
        Me.policyToolStrip.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
