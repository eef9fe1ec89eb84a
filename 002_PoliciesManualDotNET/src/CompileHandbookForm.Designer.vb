<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompileHandbookForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompileHandbookForm))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.TreeControl2 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.pageNumberCheckBox = New System.Windows.Forms.CheckBox
        Me.footerComboBox = New System.Windows.Forms.ComboBox
        Me.footerTextBox = New System.Windows.Forms.TextBox
        Me.footerCheckBox = New System.Windows.Forms.CheckBox
        Me.headerComboBox = New System.Windows.Forms.ComboBox
        Me.headerTextBox = New System.Windows.Forms.TextBox
        Me.headerCheckBox = New System.Windows.Forms.CheckBox
        Me.TabPage10 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkAmendmentVer = New System.Windows.Forms.CheckBox
        Me.chkAmendment = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.loc4RadioButton = New System.Windows.Forms.RadioButton
        Me.loc3RadioButton = New System.Windows.Forms.RadioButton
        Me.loc2RadioButton = New System.Windows.Forms.RadioButton
        Me.loc1RadioButton = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cbUseDocFormat = New System.Windows.Forms.CheckBox
        Me.editStyleButton = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.closeButton = New System.Windows.Forms.Button
        Me.backButton = New System.Windows.Forms.Button
        Me.nextButton = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(472, 363)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(472, 363)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 3
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(472, 328)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage5, Me.TabPage2, Me.TabPage10, Me.TabPage3, Me.TabPage4})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.RadioButton2)
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(470, 303)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "page"
        Me.TabPage1.ToolTip = "Page"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(162, 303)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(250, 152)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(137, 17)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Create HTML handbook"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.White
        Me.RadioButton1.Location = New System.Drawing.Point(250, 129)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Create handbook"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.RadioButton5)
        Me.TabPage5.Controls.Add(Me.TreeControl2)
        Me.TabPage5.Controls.Add(Me.RadioButton4)
        Me.TabPage5.Controls.Add(Me.RadioButton3)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(470, 303)
        Me.TabPage5.TabIndex = 9
        Me.TabPage5.ToolTip = "Page"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(316, 37)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(126, 17)
        Me.RadioButton5.TabIndex = 21
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Compile part by Tags"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'TreeControl2
        '
        Me.TreeControl2.AutoEdit = False
        Me.TreeControl2.FocusNode = Nothing
        Me.TreeControl2.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl2.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl2.Location = New System.Drawing.Point(28, 60)
        Me.TreeControl2.Name = "TreeControl2"
        Me.TreeControl2.SelectedNode = Nothing
        Me.TreeControl2.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl2.Size = New System.Drawing.Size(414, 233)
        Me.TreeControl2.TabIndex = 20
        Me.TreeControl2.Text = "TreeControl2"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(28, 14)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(162, 17)
        Me.RadioButton4.TabIndex = 19
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Compile the entire handbook"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(28, 37)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(148, 17)
        Me.RadioButton3.TabIndex = 18
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Compile part of handbook"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.pageNumberCheckBox)
        Me.TabPage2.Controls.Add(Me.footerComboBox)
        Me.TabPage2.Controls.Add(Me.footerTextBox)
        Me.TabPage2.Controls.Add(Me.footerCheckBox)
        Me.TabPage2.Controls.Add(Me.headerComboBox)
        Me.TabPage2.Controls.Add(Me.headerTextBox)
        Me.TabPage2.Controls.Add(Me.headerCheckBox)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(470, 303)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.ToolTip = "Page"
        '
        'pageNumberCheckBox
        '
        Me.pageNumberCheckBox.AutoSize = True
        Me.pageNumberCheckBox.Location = New System.Drawing.Point(28, 146)
        Me.pageNumberCheckBox.Name = "pageNumberCheckBox"
        Me.pageNumberCheckBox.Size = New System.Drawing.Size(90, 17)
        Me.pageNumberCheckBox.TabIndex = 13
        Me.pageNumberCheckBox.Text = "Page Number"
        Me.pageNumberCheckBox.UseVisualStyleBackColor = True
        '
        'footerComboBox
        '
        Me.footerComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.footerComboBox.FormattingEnabled = True
        Me.footerComboBox.Location = New System.Drawing.Point(297, 103)
        Me.footerComboBox.Name = "footerComboBox"
        Me.footerComboBox.Size = New System.Drawing.Size(136, 21)
        Me.footerComboBox.TabIndex = 12
        '
        'footerTextBox
        '
        Me.footerTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.footerTextBox.Location = New System.Drawing.Point(28, 103)
        Me.footerTextBox.Name = "footerTextBox"
        Me.footerTextBox.Size = New System.Drawing.Size(226, 21)
        Me.footerTextBox.TabIndex = 11
        '
        'footerCheckBox
        '
        Me.footerCheckBox.AutoSize = True
        Me.footerCheckBox.Location = New System.Drawing.Point(28, 80)
        Me.footerCheckBox.Name = "footerCheckBox"
        Me.footerCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.footerCheckBox.TabIndex = 10
        Me.footerCheckBox.Text = "Footer"
        Me.footerCheckBox.UseVisualStyleBackColor = True
        '
        'headerComboBox
        '
        Me.headerComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.headerComboBox.FormattingEnabled = True
        Me.headerComboBox.Location = New System.Drawing.Point(297, 36)
        Me.headerComboBox.Name = "headerComboBox"
        Me.headerComboBox.Size = New System.Drawing.Size(136, 21)
        Me.headerComboBox.TabIndex = 9
        '
        'headerTextBox
        '
        Me.headerTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.headerTextBox.Location = New System.Drawing.Point(28, 37)
        Me.headerTextBox.Name = "headerTextBox"
        Me.headerTextBox.Size = New System.Drawing.Size(226, 21)
        Me.headerTextBox.TabIndex = 8
        '
        'headerCheckBox
        '
        Me.headerCheckBox.AutoSize = True
        Me.headerCheckBox.Location = New System.Drawing.Point(28, 14)
        Me.headerCheckBox.Name = "headerCheckBox"
        Me.headerCheckBox.Size = New System.Drawing.Size(61, 17)
        Me.headerCheckBox.TabIndex = 7
        Me.headerCheckBox.Text = "Header"
        Me.headerCheckBox.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.White
        Me.TabPage10.Controls.Add(Me.GroupBox3)
        Me.TabPage10.Controls.Add(Me.GroupBox2)
        Me.TabPage10.Controls.Add(Me.GroupBox1)
        Me.TabPage10.Controls.Add(Me.Label1)
        Me.TabPage10.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage10.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage10.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage10.Location = New System.Drawing.Point(1, 24)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage10.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage10.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage10.Size = New System.Drawing.Size(470, 303)
        Me.TabPage10.TabIndex = 6
        Me.TabPage10.ToolTip = "Page"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.chkAmendmentVer)
        Me.GroupBox3.Controls.Add(Me.chkAmendment)
        Me.GroupBox3.Location = New System.Drawing.Point(31, 231)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(409, 63)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Amendment Table Info"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.World)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(30, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(359, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "This option is only for Profesional Gold, Enterprise and Consultant version"
        '
        'chkAmendmentVer
        '
        Me.chkAmendmentVer.AutoSize = True
        Me.chkAmendmentVer.Enabled = False
        Me.chkAmendmentVer.Location = New System.Drawing.Point(236, 20)
        Me.chkAmendmentVer.Name = "chkAmendmentVer"
        Me.chkAmendmentVer.Size = New System.Drawing.Size(142, 17)
        Me.chkAmendmentVer.TabIndex = 1
        Me.chkAmendmentVer.Text = "Add amendment version"
        Me.chkAmendmentVer.UseVisualStyleBackColor = True
        '
        'chkAmendment
        '
        Me.chkAmendment.AutoSize = True
        Me.chkAmendment.Location = New System.Drawing.Point(34, 20)
        Me.chkAmendment.Name = "chkAmendment"
        Me.chkAmendment.Size = New System.Drawing.Size(150, 17)
        Me.chkAmendment.TabIndex = 0
        Me.chkAmendment.Text = "Include Amendment Table"
        Me.chkAmendment.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(31, 157)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(409, 68)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Option for the fields of [Tags] and [Approved By]"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(236, 30)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(134, 17)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Include [Approved By]"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(34, 30)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(95, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Include [Tags]"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.loc4RadioButton)
        Me.GroupBox1.Controls.Add(Me.loc3RadioButton)
        Me.GroupBox1.Controls.Add(Me.loc2RadioButton)
        Me.GroupBox1.Controls.Add(Me.loc1RadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(31, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(409, 110)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'loc4RadioButton
        '
        Me.loc4RadioButton.AutoSize = True
        Me.loc4RadioButton.Location = New System.Drawing.Point(93, 84)
        Me.loc4RadioButton.Name = "loc4RadioButton"
        Me.loc4RadioButton.Size = New System.Drawing.Size(86, 17)
        Me.loc4RadioButton.TabIndex = 13
        Me.loc4RadioButton.TabStop = True
        Me.loc4RadioButton.Text = "Don't include"
        Me.loc4RadioButton.UseVisualStyleBackColor = True
        '
        'loc3RadioButton
        '
        Me.loc3RadioButton.AutoSize = True
        Me.loc3RadioButton.Location = New System.Drawing.Point(93, 15)
        Me.loc3RadioButton.Name = "loc3RadioButton"
        Me.loc3RadioButton.Size = New System.Drawing.Size(173, 17)
        Me.loc3RadioButton.TabIndex = 12
        Me.loc3RadioButton.TabStop = True
        Me.loc3RadioButton.Text = "Include details after Procedure"
        Me.loc3RadioButton.UseVisualStyleBackColor = True
        '
        'loc2RadioButton
        '
        Me.loc2RadioButton.AutoSize = True
        Me.loc2RadioButton.Location = New System.Drawing.Point(93, 38)
        Me.loc2RadioButton.Name = "loc2RadioButton"
        Me.loc2RadioButton.Size = New System.Drawing.Size(171, 17)
        Me.loc2RadioButton.TabIndex = 11
        Me.loc2RadioButton.TabStop = True
        Me.loc2RadioButton.Text = "Include details after Policy Ref"
        Me.loc2RadioButton.UseVisualStyleBackColor = True
        '
        'loc1RadioButton
        '
        Me.loc1RadioButton.AutoSize = True
        Me.loc1RadioButton.Location = New System.Drawing.Point(93, 61)
        Me.loc1RadioButton.Name = "loc1RadioButton"
        Me.loc1RadioButton.Size = New System.Drawing.Size(189, 17)
        Me.loc1RadioButton.TabIndex = 10
        Me.loc1RadioButton.TabStop = True
        Me.loc1RadioButton.Text = "Include details after Policy Header"
        Me.loc1RadioButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(28, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(412, 33)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "You can set the position of the details of the policy such as Policy Ref, Created " & _
            "Date, Modified Date, etc."
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.TreeControl1)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Controls.Add(Me.Panel4)
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(470, 303)
        Me.TabPage3.TabIndex = 7
        Me.TabPage3.ToolTip = "Page"
        '
        'TreeControl1
        '
        Me.TreeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.Location = New System.Drawing.Point(12, 18)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.Size = New System.Drawing.Size(446, 251)
        Me.TreeControl1.TabIndex = 9
        Me.TreeControl1.Text = "TreeControl1"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(458, 18)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(12, 251)
        Me.Panel5.TabIndex = 8
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 18)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(12, 251)
        Me.Panel4.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel3.Controls.Add(Me.cbUseDocFormat)
        Me.Panel3.Controls.Add(Me.editStyleButton)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 269)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(470, 34)
        Me.Panel3.TabIndex = 6
        '
        'cbUseDocFormat
        '
        Me.cbUseDocFormat.AutoSize = True
        Me.cbUseDocFormat.Checked = True
        Me.cbUseDocFormat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbUseDocFormat.Location = New System.Drawing.Point(12, 10)
        Me.cbUseDocFormat.Name = "cbUseDocFormat"
        Me.cbUseDocFormat.Size = New System.Drawing.Size(176, 17)
        Me.cbUseDocFormat.TabIndex = 1
        Me.cbUseDocFormat.Text = "Use existing format for Policies "
        Me.cbUseDocFormat.UseVisualStyleBackColor = True
        '
        'editStyleButton
        '
        Me.editStyleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editStyleButton.Location = New System.Drawing.Point(373, 6)
        Me.editStyleButton.Name = "editStyleButton"
        Me.editStyleButton.Size = New System.Drawing.Size(85, 23)
        Me.editStyleButton.TabIndex = 0
        Me.editStyleButton.Text = "Edit Style..."
        Me.editStyleButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(470, 18)
        Me.Panel1.TabIndex = 5
        '
        'TabPage4
        '
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(470, 303)
        Me.TabPage4.TabIndex = 8
        Me.TabPage4.ToolTip = "Page"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.closeButton)
        Me.Panel2.Controls.Add(Me.backButton)
        Me.Panel2.Controls.Add(Me.nextButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 328)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(472, 35)
        Me.Panel2.TabIndex = 4
        '
        'closeButton
        '
        Me.closeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.closeButton.BackColor = System.Drawing.Color.Transparent
        Me.closeButton.Location = New System.Drawing.Point(12, 6)
        Me.closeButton.Name = "closeButton"
        Me.closeButton.Size = New System.Drawing.Size(55, 24)
        Me.closeButton.TabIndex = 5
        Me.closeButton.Text = "Close"
        Me.closeButton.UseVisualStyleBackColor = False
        '
        'backButton
        '
        Me.backButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.backButton.BackColor = System.Drawing.Color.Transparent
        Me.backButton.Location = New System.Drawing.Point(332, 6)
        Me.backButton.Name = "backButton"
        Me.backButton.Size = New System.Drawing.Size(63, 24)
        Me.backButton.TabIndex = 3
        Me.backButton.Text = "Back"
        Me.backButton.UseVisualStyleBackColor = False
        '
        'nextButton
        '
        Me.nextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nextButton.BackColor = System.Drawing.Color.Transparent
        Me.nextButton.Location = New System.Drawing.Point(401, 6)
        Me.nextButton.Name = "nextButton"
        Me.nextButton.Size = New System.Drawing.Size(63, 24)
        Me.nextButton.TabIndex = 4
        Me.nextButton.Text = "Next"
        Me.nextButton.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Style.ico")
        '
        'CompileHandbookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 363)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompileHandbookForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CompileHandbookForm"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents nextButton As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents backButton As System.Windows.Forms.Button
    Friend WithEvents TabPage10 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pageNumberCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents footerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents footerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents footerCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents headerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents headerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents headerCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents editStyleButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents closeButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents TreeControl2 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents loc4RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents loc3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents loc2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents loc1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbUseDocFormat As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAmendment As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAmendmentVer As System.Windows.Forms.CheckBox
End Class
