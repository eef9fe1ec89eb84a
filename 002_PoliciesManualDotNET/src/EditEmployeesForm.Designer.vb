<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditEmployeesForm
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
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.curFilePathTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.changeAllPoliciesCheckBox = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.downButton = New System.Windows.Forms.Button
        Me.upButton = New System.Windows.Forms.Button
        Me.deleteButton = New System.Windows.Forms.Button
        Me.employeeGroupBox = New System.Windows.Forms.GroupBox
        Me.settingsButton = New System.Windows.Forms.Button
        Me.saveEmployeeButton = New System.Windows.Forms.Button
        Me.emailAddressTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lastNameTextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.firstNameTextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.groupGroupBox = New System.Windows.Forms.GroupBox
        Me.saveGroupButton = New System.Windows.Forms.Button
        Me.groupTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.addEmployeeButton = New System.Windows.Forms.Button
        Me.addGroupButton = New System.Windows.Forms.Button
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.addEmployeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.deleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.moveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.moveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pasteAsChildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CancelButton = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.employeeGroupBox.SuspendLayout()
        Me.groupGroupBox.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(662, 620)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(662, 620)
        Me.ToolStripContainer1.TabIndex = 3
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(662, 620)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(656, 579)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.curFilePathTextBox)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(654, 577)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.ToolTip = "Page"
        '
        'curFilePathTextBox
        '
        Me.curFilePathTextBox.Location = New System.Drawing.Point(175, 15)
        Me.curFilePathTextBox.Name = "curFilePathTextBox"
        Me.curFilePathTextBox.ReadOnly = True
        Me.curFilePathTextBox.Size = New System.Drawing.Size(466, 21)
        Me.curFilePathTextBox.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(149, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Employee Database Location:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.downButton)
        Me.GroupBox2.Controls.Add(Me.upButton)
        Me.GroupBox2.Controls.Add(Me.deleteButton)
        Me.GroupBox2.Controls.Add(Me.employeeGroupBox)
        Me.GroupBox2.Controls.Add(Me.groupGroupBox)
        Me.GroupBox2.Controls.Add(Me.addEmployeeButton)
        Me.GroupBox2.Controls.Add(Me.addGroupButton)
        Me.GroupBox2.Controls.Add(Me.TreeControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(628, 521)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.changeAllPoliciesCheckBox)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.ComboBox3)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(322, 279)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(283, 222)
        Me.GroupBox3.TabIndex = 34
        Me.GroupBox3.TabStop = False
        '
        'changeAllPoliciesCheckBox
        '
        Me.changeAllPoliciesCheckBox.AutoSize = True
        Me.changeAllPoliciesCheckBox.Location = New System.Drawing.Point(27, 197)
        Me.changeAllPoliciesCheckBox.Name = "changeAllPoliciesCheckBox"
        Me.changeAllPoliciesCheckBox.Size = New System.Drawing.Size(222, 17)
        Me.changeAllPoliciesCheckBox.TabIndex = 9
        Me.changeAllPoliciesCheckBox.Text = "Change all policies with the names above"
        Me.changeAllPoliciesCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label1.Location = New System.Drawing.Point(17, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 66)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "These names will appear in the [created by], [modified by] and [Approved by] as d" & _
            "efault." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can edit these after " & _
            "the policy is created."
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(102, 155)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox3.TabIndex = 7
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(102, 126)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox2.TabIndex = 6
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(102, 97)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 158)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Approved By"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Modified By*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Created By*"
        '
        'downButton
        '
        Me.downButton.Location = New System.Drawing.Point(255, 476)
        Me.downButton.Name = "downButton"
        Me.downButton.Size = New System.Drawing.Size(50, 25)
        Me.downButton.TabIndex = 33
        Me.downButton.Text = "Down"
        Me.downButton.UseVisualStyleBackColor = True
        '
        'upButton
        '
        Me.upButton.Location = New System.Drawing.Point(199, 476)
        Me.upButton.Name = "upButton"
        Me.upButton.Size = New System.Drawing.Size(50, 25)
        Me.upButton.TabIndex = 32
        Me.upButton.Text = "Up"
        Me.upButton.UseVisualStyleBackColor = True
        '
        'deleteButton
        '
        Me.deleteButton.Location = New System.Drawing.Point(22, 476)
        Me.deleteButton.Name = "deleteButton"
        Me.deleteButton.Size = New System.Drawing.Size(60, 25)
        Me.deleteButton.TabIndex = 31
        Me.deleteButton.Text = "Delete"
        Me.deleteButton.UseVisualStyleBackColor = True
        '
        'employeeGroupBox
        '
        Me.employeeGroupBox.Controls.Add(Me.settingsButton)
        Me.employeeGroupBox.Controls.Add(Me.saveEmployeeButton)
        Me.employeeGroupBox.Controls.Add(Me.emailAddressTextBox)
        Me.employeeGroupBox.Controls.Add(Me.Label8)
        Me.employeeGroupBox.Controls.Add(Me.lastNameTextBox)
        Me.employeeGroupBox.Controls.Add(Me.Label7)
        Me.employeeGroupBox.Controls.Add(Me.firstNameTextBox)
        Me.employeeGroupBox.Controls.Add(Me.Label6)
        Me.employeeGroupBox.Location = New System.Drawing.Point(322, 137)
        Me.employeeGroupBox.Name = "employeeGroupBox"
        Me.employeeGroupBox.Size = New System.Drawing.Size(283, 136)
        Me.employeeGroupBox.TabIndex = 30
        Me.employeeGroupBox.TabStop = False
        '
        'settingsButton
        '
        Me.settingsButton.Location = New System.Drawing.Point(17, 101)
        Me.settingsButton.Name = "settingsButton"
        Me.settingsButton.Size = New System.Drawing.Size(74, 25)
        Me.settingsButton.TabIndex = 7
        Me.settingsButton.Text = "Settings..."
        Me.settingsButton.UseVisualStyleBackColor = True
        '
        'saveEmployeeButton
        '
        Me.saveEmployeeButton.Location = New System.Drawing.Point(203, 101)
        Me.saveEmployeeButton.Name = "saveEmployeeButton"
        Me.saveEmployeeButton.Size = New System.Drawing.Size(60, 25)
        Me.saveEmployeeButton.TabIndex = 6
        Me.saveEmployeeButton.Text = "Save"
        Me.saveEmployeeButton.UseVisualStyleBackColor = True
        '
        'emailAddressTextBox
        '
        Me.emailAddressTextBox.Location = New System.Drawing.Point(102, 74)
        Me.emailAddressTextBox.Name = "emailAddressTextBox"
        Me.emailAddressTextBox.Size = New System.Drawing.Size(161, 21)
        Me.emailAddressTextBox.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Email Address:"
        '
        'lastNameTextBox
        '
        Me.lastNameTextBox.Location = New System.Drawing.Point(102, 47)
        Me.lastNameTextBox.Name = "lastNameTextBox"
        Me.lastNameTextBox.Size = New System.Drawing.Size(161, 21)
        Me.lastNameTextBox.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Last Name:"
        '
        'firstNameTextBox
        '
        Me.firstNameTextBox.Location = New System.Drawing.Point(102, 20)
        Me.firstNameTextBox.Name = "firstNameTextBox"
        Me.firstNameTextBox.Size = New System.Drawing.Size(161, 21)
        Me.firstNameTextBox.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "First Name:"
        '
        'groupGroupBox
        '
        Me.groupGroupBox.Controls.Add(Me.saveGroupButton)
        Me.groupGroupBox.Controls.Add(Me.groupTextBox)
        Me.groupGroupBox.Controls.Add(Me.Label5)
        Me.groupGroupBox.Location = New System.Drawing.Point(322, 49)
        Me.groupGroupBox.Name = "groupGroupBox"
        Me.groupGroupBox.Size = New System.Drawing.Size(283, 82)
        Me.groupGroupBox.TabIndex = 29
        Me.groupGroupBox.TabStop = False
        '
        'saveGroupButton
        '
        Me.saveGroupButton.Location = New System.Drawing.Point(203, 47)
        Me.saveGroupButton.Name = "saveGroupButton"
        Me.saveGroupButton.Size = New System.Drawing.Size(60, 25)
        Me.saveGroupButton.TabIndex = 2
        Me.saveGroupButton.Text = "Save"
        Me.saveGroupButton.UseVisualStyleBackColor = True
        '
        'groupTextBox
        '
        Me.groupTextBox.Location = New System.Drawing.Point(102, 20)
        Me.groupTextBox.Name = "groupTextBox"
        Me.groupTextBox.Size = New System.Drawing.Size(161, 21)
        Me.groupTextBox.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Group Name:*"
        '
        'addEmployeeButton
        '
        Me.addEmployeeButton.Location = New System.Drawing.Point(213, 24)
        Me.addEmployeeButton.Name = "addEmployeeButton"
        Me.addEmployeeButton.Size = New System.Drawing.Size(92, 25)
        Me.addEmployeeButton.TabIndex = 28
        Me.addEmployeeButton.Text = "Add Employee"
        Me.addEmployeeButton.UseVisualStyleBackColor = True
        '
        'addGroupButton
        '
        Me.addGroupButton.Location = New System.Drawing.Point(22, 24)
        Me.addGroupButton.Name = "addGroupButton"
        Me.addGroupButton.Size = New System.Drawing.Size(92, 25)
        Me.addGroupButton.TabIndex = 27
        Me.addGroupButton.Text = "Add Group"
        Me.addGroupButton.UseVisualStyleBackColor = True
        '
        'TreeControl1
        '
        Me.TreeControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.Location = New System.Drawing.Point(22, 55)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.Size = New System.Drawing.Size(283, 415)
        Me.TreeControl1.TabIndex = 26
        Me.TreeControl1.Text = "TreeControl1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addGroupToolStripMenuItem, Me.addEmployeeToolStripMenuItem, Me.ToolStripSeparator1, Me.deleteToolStripMenuItem, Me.ToolStripSeparator2, Me.moveUpToolStripMenuItem, Me.moveDownToolStripMenuItem, Me.ToolStripSeparator3, Me.cutToolStripMenuItem, Me.pasteAsChildToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 176)
        '
        'addGroupToolStripMenuItem
        '
        Me.addGroupToolStripMenuItem.Name = "addGroupToolStripMenuItem"
        Me.addGroupToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.addGroupToolStripMenuItem.Text = "Add Group"
        '
        'addEmployeeToolStripMenuItem
        '
        Me.addEmployeeToolStripMenuItem.Name = "addEmployeeToolStripMenuItem"
        Me.addEmployeeToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.addEmployeeToolStripMenuItem.Text = "Add Employee"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(139, 6)
        '
        'deleteToolStripMenuItem
        '
        Me.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem"
        Me.deleteToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.deleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(139, 6)
        '
        'moveUpToolStripMenuItem
        '
        Me.moveUpToolStripMenuItem.Name = "moveUpToolStripMenuItem"
        Me.moveUpToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.moveUpToolStripMenuItem.Text = "Move Up"
        '
        'moveDownToolStripMenuItem
        '
        Me.moveDownToolStripMenuItem.Name = "moveDownToolStripMenuItem"
        Me.moveDownToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.moveDownToolStripMenuItem.Text = "Move Down"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(139, 6)
        '
        'cutToolStripMenuItem
        '
        Me.cutToolStripMenuItem.Name = "cutToolStripMenuItem"
        Me.cutToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.cutToolStripMenuItem.Text = "Cut"
        '
        'pasteAsChildToolStripMenuItem
        '
        Me.pasteAsChildToolStripMenuItem.Name = "pasteAsChildToolStripMenuItem"
        Me.pasteAsChildToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.pasteAsChildToolStripMenuItem.Text = "Paste As Child"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CancelButton)
        Me.Panel1.Controls.Add(Me.OkButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 588)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(656, 29)
        Me.Panel1.TabIndex = 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(586, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(54, 24)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(526, 3)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(54, 24)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'EditEmployeesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(662, 620)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditEmployeesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EditEmployeesForm"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.employeeGroupBox.ResumeLayout(False)
        Me.employeeGroupBox.PerformLayout()
        Me.groupGroupBox.ResumeLayout(False)
        Me.groupGroupBox.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents groupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents addEmployeeButton As System.Windows.Forms.Button
    Friend WithEvents addGroupButton As System.Windows.Forms.Button
    Friend WithEvents employeeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents saveEmployeeButton As System.Windows.Forms.Button
    Friend WithEvents emailAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lastNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents firstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents saveGroupButton As System.Windows.Forms.Button
    Friend WithEvents groupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents downButton As System.Windows.Forms.Button
    Friend WithEvents upButton As System.Windows.Forms.Button
    Friend WithEvents deleteButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents addGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents addEmployeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents deleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents moveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents moveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pasteAsChildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents settingsButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents changeAllPoliciesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents curFilePathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
