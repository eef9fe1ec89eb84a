<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddNewPolicyForm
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
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.selectTagsButton = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.selectEmployeesButton = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.creByEmpListButton = New System.Windows.Forms.Button
        Me.modByEmpListButton = New System.Windows.Forms.Button
        Me.fromLibraryButton = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.modifiedDateTextBox = New System.Windows.Forms.TextBox
        Me.appByEmpListButton = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.createdByDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.statusComboBox = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.modifiedByTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.approvedByTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.createdByTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.policyNoTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.policyTitleTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.browseButton = New System.Windows.Forms.Button
        Me.selectButton = New System.Windows.Forms.Button
        Me.stepByStepRadioButton = New System.Windows.Forms.RadioButton
        Me.importFromFileRadioButton = New System.Windows.Forms.RadioButton
        Me.importFromResLibRadioButton = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.descriptionTern = New SubSystems.TE.Tern
        Me.fontSettingsDescriptionButton = New System.Windows.Forms.Button
        Me.pasteDescriptionButton = New System.Windows.Forms.Button
        Me.importDescriptionButton = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.purposeTern = New SubSystems.TE.Tern
        Me.fontSettingsPurposeButton = New System.Windows.Forms.Button
        Me.pastePurposeButton = New System.Windows.Forms.Button
        Me.importPurposeButton = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.scopeTern = New SubSystems.TE.Tern
        Me.fontSettingsScopeButton = New System.Windows.Forms.Button
        Me.pasteScopeButton = New System.Windows.Forms.Button
        Me.importScopeButton = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.nextButton = New System.Windows.Forms.Button
        Me.backButton = New System.Windows.Forms.Button
        Me.cancelButton = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel4.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(565, 279)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(565, 279)
        Me.ToolStripContainer1.TabIndex = 2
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
        Me.TabControl1.SelectedIndex = 1
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(565, 239)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.TabPage6})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.selectTagsButton)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.selectEmployeesButton)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.creByEmpListButton)
        Me.TabPage1.Controls.Add(Me.modByEmpListButton)
        Me.TabPage1.Controls.Add(Me.fromLibraryButton)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.modifiedDateTextBox)
        Me.TabPage1.Controls.Add(Me.appByEmpListButton)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.createdByDateTimePicker)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.statusComboBox)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.modifiedByTextBox)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.approvedByTextBox)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.createdByTextBox)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.policyNoTextBox)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.policyTitleTextBox)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(563, 214)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.ToolTip = "Page"
        '
        'selectTagsButton
        '
        Me.selectTagsButton.Location = New System.Drawing.Point(402, 158)
        Me.selectTagsButton.Name = "selectTagsButton"
        Me.selectTagsButton.Size = New System.Drawing.Size(140, 21)
        Me.selectTagsButton.TabIndex = 30
        Me.selectTagsButton.Text = "Select Tags..."
        Me.selectTagsButton.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(303, 163)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Assign To Tags"
        '
        'selectEmployeesButton
        '
        Me.selectEmployeesButton.Location = New System.Drawing.Point(402, 196)
        Me.selectEmployeesButton.Name = "selectEmployeesButton"
        Me.selectEmployeesButton.Size = New System.Drawing.Size(140, 21)
        Me.selectEmployeesButton.TabIndex = 28
        Me.selectEmployeesButton.Text = "Select Employees..."
        Me.selectEmployeesButton.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(303, 200)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 26)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Whom to apply" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(All by default)"
        '
        'creByEmpListButton
        '
        Me.creByEmpListButton.Location = New System.Drawing.Point(237, 86)
        Me.creByEmpListButton.Name = "creByEmpListButton"
        Me.creByEmpListButton.Size = New System.Drawing.Size(33, 21)
        Me.creByEmpListButton.TabIndex = 21
        Me.creByEmpListButton.Text = "..."
        Me.creByEmpListButton.UseVisualStyleBackColor = True
        '
        'modByEmpListButton
        '
        Me.modByEmpListButton.Location = New System.Drawing.Point(237, 123)
        Me.modByEmpListButton.Name = "modByEmpListButton"
        Me.modByEmpListButton.Size = New System.Drawing.Size(33, 21)
        Me.modByEmpListButton.TabIndex = 20
        Me.modByEmpListButton.Text = "..."
        Me.modByEmpListButton.UseVisualStyleBackColor = True
        '
        'fromLibraryButton
        '
        Me.fromLibraryButton.Location = New System.Drawing.Point(442, 12)
        Me.fromLibraryButton.Name = "fromLibraryButton"
        Me.fromLibraryButton.Size = New System.Drawing.Size(100, 21)
        Me.fromLibraryButton.TabIndex = 19
        Me.fromLibraryButton.Text = "From Library..."
        Me.fromLibraryButton.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label13.Location = New System.Drawing.Point(303, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(239, 31)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Created Date cannot be later than Modified Date!"
        '
        'modifiedDateTextBox
        '
        Me.modifiedDateTextBox.Location = New System.Drawing.Point(402, 122)
        Me.modifiedDateTextBox.Name = "modifiedDateTextBox"
        Me.modifiedDateTextBox.Size = New System.Drawing.Size(140, 21)
        Me.modifiedDateTextBox.TabIndex = 17
        '
        'appByEmpListButton
        '
        Me.appByEmpListButton.Location = New System.Drawing.Point(237, 160)
        Me.appByEmpListButton.Name = "appByEmpListButton"
        Me.appByEmpListButton.Size = New System.Drawing.Size(33, 21)
        Me.appByEmpListButton.TabIndex = 16
        Me.appByEmpListButton.Text = "..."
        Me.appByEmpListButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(303, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Modified Date"
        '
        'createdByDateTimePicker
        '
        Me.createdByDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.createdByDateTimePicker.Location = New System.Drawing.Point(402, 86)
        Me.createdByDateTimePicker.Name = "createdByDateTimePicker"
        Me.createdByDateTimePicker.Size = New System.Drawing.Size(140, 21)
        Me.createdByDateTimePicker.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(303, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Created Date"
        '
        'statusComboBox
        '
        Me.statusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.statusComboBox.FormattingEnabled = True
        Me.statusComboBox.Location = New System.Drawing.Point(101, 197)
        Me.statusComboBox.Name = "statusComboBox"
        Me.statusComboBox.Size = New System.Drawing.Size(130, 21)
        Me.statusComboBox.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Status"
        '
        'modifiedByTextBox
        '
        Me.modifiedByTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.modifiedByTextBox.Location = New System.Drawing.Point(101, 123)
        Me.modifiedByTextBox.Name = "modifiedByTextBox"
        Me.modifiedByTextBox.Size = New System.Drawing.Size(130, 21)
        Me.modifiedByTextBox.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Modified By"
        '
        'approvedByTextBox
        '
        Me.approvedByTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.approvedByTextBox.Location = New System.Drawing.Point(101, 160)
        Me.approvedByTextBox.Name = "approvedByTextBox"
        Me.approvedByTextBox.Size = New System.Drawing.Size(130, 21)
        Me.approvedByTextBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Approved By"
        '
        'createdByTextBox
        '
        Me.createdByTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.createdByTextBox.Location = New System.Drawing.Point(101, 86)
        Me.createdByTextBox.Name = "createdByTextBox"
        Me.createdByTextBox.Size = New System.Drawing.Size(130, 21)
        Me.createdByTextBox.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Created By"
        '
        'policyNoTextBox
        '
        Me.policyNoTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.policyNoTextBox.Location = New System.Drawing.Point(101, 49)
        Me.policyNoTextBox.Name = "policyNoTextBox"
        Me.policyNoTextBox.Size = New System.Drawing.Size(130, 21)
        Me.policyNoTextBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Policy Ref."
        '
        'policyTitleTextBox
        '
        Me.policyTitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.policyTitleTextBox.Location = New System.Drawing.Point(101, 12)
        Me.policyTitleTextBox.Name = "policyTitleTextBox"
        Me.policyTitleTextBox.Size = New System.Drawing.Size(327, 21)
        Me.policyTitleTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Policy Title"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(563, 214)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.ToolTip = "Page"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.browseButton)
        Me.GroupBox1.Controls.Add(Me.selectButton)
        Me.GroupBox1.Controls.Add(Me.stepByStepRadioButton)
        Me.GroupBox1.Controls.Add(Me.importFromFileRadioButton)
        Me.GroupBox1.Controls.Add(Me.importFromResLibRadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(527, 185)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'browseButton
        '
        Me.browseButton.Location = New System.Drawing.Point(325, 80)
        Me.browseButton.Name = "browseButton"
        Me.browseButton.Size = New System.Drawing.Size(61, 24)
        Me.browseButton.TabIndex = 4
        Me.browseButton.Text = "Browse"
        Me.browseButton.UseVisualStyleBackColor = True
        '
        'selectButton
        '
        Me.selectButton.Location = New System.Drawing.Point(325, 29)
        Me.selectButton.Name = "selectButton"
        Me.selectButton.Size = New System.Drawing.Size(61, 24)
        Me.selectButton.TabIndex = 3
        Me.selectButton.Text = "Select"
        Me.selectButton.UseVisualStyleBackColor = True
        '
        'stepByStepRadioButton
        '
        Me.stepByStepRadioButton.AutoSize = True
        Me.stepByStepRadioButton.Location = New System.Drawing.Point(136, 135)
        Me.stepByStepRadioButton.Name = "stepByStepRadioButton"
        Me.stepByStepRadioButton.Size = New System.Drawing.Size(86, 17)
        Me.stepByStepRadioButton.TabIndex = 2
        Me.stepByStepRadioButton.TabStop = True
        Me.stepByStepRadioButton.Text = "Step by step"
        Me.stepByStepRadioButton.UseVisualStyleBackColor = True
        '
        'importFromFileRadioButton
        '
        Me.importFromFileRadioButton.AutoSize = True
        Me.importFromFileRadioButton.Location = New System.Drawing.Point(136, 84)
        Me.importFromFileRadioButton.Name = "importFromFileRadioButton"
        Me.importFromFileRadioButton.Size = New System.Drawing.Size(99, 17)
        Me.importFromFileRadioButton.TabIndex = 1
        Me.importFromFileRadioButton.TabStop = True
        Me.importFromFileRadioButton.Text = "Import from file"
        Me.importFromFileRadioButton.UseVisualStyleBackColor = True
        '
        'importFromResLibRadioButton
        '
        Me.importFromResLibRadioButton.AutoSize = True
        Me.importFromResLibRadioButton.Location = New System.Drawing.Point(136, 33)
        Me.importFromResLibRadioButton.Name = "importFromResLibRadioButton"
        Me.importFromResLibRadioButton.Size = New System.Drawing.Size(160, 17)
        Me.importFromResLibRadioButton.TabIndex = 0
        Me.importFromResLibRadioButton.TabStop = True
        Me.importFromResLibRadioButton.Text = "Import from resource library"
        Me.importFromResLibRadioButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(388, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Select the policy text you would like to add to this policy from the chocies belo" & _
            "w"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Controls.Add(Me.fontSettingsDescriptionButton)
        Me.TabPage3.Controls.Add(Me.pasteDescriptionButton)
        Me.TabPage3.Controls.Add(Me.importDescriptionButton)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(563, 214)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.ToolTip = "Page"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.descriptionTern)
        Me.Panel1.Location = New System.Drawing.Point(17, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(525, 148)
        Me.Panel1.TabIndex = 5
        '
        'descriptionTern
        '
        Me.descriptionTern.BorderMargin = True
        Me.descriptionTern.Command = 0
        Me.descriptionTern.Data = ""
        Me.descriptionTern.DictPath = ""
        Me.descriptionTern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.descriptionTern.DoClassCleanup = False
        Me.descriptionTern.DocX = Nothing
        Me.descriptionTern.FittedView = False
        Me.descriptionTern.HorzScrollBar = False
        Me.descriptionTern.HtmlAddOnKey = ""
        Me.descriptionTern.InServer = False
        Me.descriptionTern.InWebPage = False
        Me.descriptionTern.Location = New System.Drawing.Point(0, 0)
        Me.descriptionTern.Name = "descriptionTern"
        Me.descriptionTern.PageMode = True
        Me.descriptionTern.PrintViewMode = True
        Me.descriptionTern.ReadOnlyMode = False
        Me.descriptionTern.RTFOutput = True
        Me.descriptionTern.ShowRuler = False
        Me.descriptionTern.ShowStatusBar = False
        Me.descriptionTern.ShowToolBar = False
        Me.descriptionTern.ShowVertRuler = False
        Me.descriptionTern.Size = New System.Drawing.Size(523, 146)
        Me.descriptionTern.SpellTimeKey = ""
        Me.descriptionTern.TabIndex = 2
        Me.descriptionTern.TernKey = ""
        Me.descriptionTern.Text = "Tern1"
        Me.descriptionTern.UseWindow = True
        Me.descriptionTern.VertScrollBar = True
        Me.descriptionTern.WordWrap = True
        '
        'fontSettingsDescriptionButton
        '
        Me.fontSettingsDescriptionButton.Location = New System.Drawing.Point(412, 196)
        Me.fontSettingsDescriptionButton.Name = "fontSettingsDescriptionButton"
        Me.fontSettingsDescriptionButton.Size = New System.Drawing.Size(131, 24)
        Me.fontSettingsDescriptionButton.TabIndex = 4
        Me.fontSettingsDescriptionButton.Text = "Font Settings"
        Me.fontSettingsDescriptionButton.UseVisualStyleBackColor = True
        '
        'pasteDescriptionButton
        '
        Me.pasteDescriptionButton.Location = New System.Drawing.Point(219, 196)
        Me.pasteDescriptionButton.Name = "pasteDescriptionButton"
        Me.pasteDescriptionButton.Size = New System.Drawing.Size(131, 24)
        Me.pasteDescriptionButton.TabIndex = 3
        Me.pasteDescriptionButton.Text = "Paste"
        Me.pasteDescriptionButton.UseVisualStyleBackColor = True
        '
        'importDescriptionButton
        '
        Me.importDescriptionButton.Location = New System.Drawing.Point(17, 196)
        Me.importDescriptionButton.Name = "importDescriptionButton"
        Me.importDescriptionButton.Size = New System.Drawing.Size(131, 24)
        Me.importDescriptionButton.TabIndex = 2
        Me.importDescriptionButton.Text = "Import"
        Me.importDescriptionButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(207, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Please enter the description of the policy."
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Controls.Add(Me.fontSettingsPurposeButton)
        Me.TabPage4.Controls.Add(Me.pastePurposeButton)
        Me.TabPage4.Controls.Add(Me.importPurposeButton)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(563, 214)
        Me.TabPage4.TabIndex = 7
        Me.TabPage4.ToolTip = "Page"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.purposeTern)
        Me.Panel3.Location = New System.Drawing.Point(17, 40)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(525, 148)
        Me.Panel3.TabIndex = 10
        '
        'purposeTern
        '
        Me.purposeTern.BorderMargin = True
        Me.purposeTern.Command = 0
        Me.purposeTern.Data = ""
        Me.purposeTern.DictPath = ""
        Me.purposeTern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.purposeTern.DoClassCleanup = False
        Me.purposeTern.DocX = Nothing
        Me.purposeTern.FittedView = False
        Me.purposeTern.HorzScrollBar = False
        Me.purposeTern.HtmlAddOnKey = ""
        Me.purposeTern.InServer = False
        Me.purposeTern.InWebPage = False
        Me.purposeTern.Location = New System.Drawing.Point(0, 0)
        Me.purposeTern.Name = "purposeTern"
        Me.purposeTern.PageMode = True
        Me.purposeTern.PrintViewMode = True
        Me.purposeTern.ReadOnlyMode = False
        Me.purposeTern.RTFOutput = True
        Me.purposeTern.ShowRuler = False
        Me.purposeTern.ShowStatusBar = False
        Me.purposeTern.ShowToolBar = False
        Me.purposeTern.ShowVertRuler = False
        Me.purposeTern.Size = New System.Drawing.Size(523, 146)
        Me.purposeTern.SpellTimeKey = ""
        Me.purposeTern.TabIndex = 2
        Me.purposeTern.TernKey = ""
        Me.purposeTern.Text = "Tern1"
        Me.purposeTern.UseWindow = True
        Me.purposeTern.VertScrollBar = True
        Me.purposeTern.WordWrap = True
        '
        'fontSettingsPurposeButton
        '
        Me.fontSettingsPurposeButton.Location = New System.Drawing.Point(412, 196)
        Me.fontSettingsPurposeButton.Name = "fontSettingsPurposeButton"
        Me.fontSettingsPurposeButton.Size = New System.Drawing.Size(131, 24)
        Me.fontSettingsPurposeButton.TabIndex = 9
        Me.fontSettingsPurposeButton.Text = "Font Settings"
        Me.fontSettingsPurposeButton.UseVisualStyleBackColor = True
        '
        'pastePurposeButton
        '
        Me.pastePurposeButton.Location = New System.Drawing.Point(219, 196)
        Me.pastePurposeButton.Name = "pastePurposeButton"
        Me.pastePurposeButton.Size = New System.Drawing.Size(131, 24)
        Me.pastePurposeButton.TabIndex = 8
        Me.pastePurposeButton.Text = "Paste"
        Me.pastePurposeButton.UseVisualStyleBackColor = True
        '
        'importPurposeButton
        '
        Me.importPurposeButton.Location = New System.Drawing.Point(17, 196)
        Me.importPurposeButton.Name = "importPurposeButton"
        Me.importPurposeButton.Size = New System.Drawing.Size(131, 24)
        Me.importPurposeButton.TabIndex = 7
        Me.importPurposeButton.Text = "Import"
        Me.importPurposeButton.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(194, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Please enter the purpose of the policy."
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.Panel4)
        Me.TabPage5.Controls.Add(Me.fontSettingsScopeButton)
        Me.TabPage5.Controls.Add(Me.pasteScopeButton)
        Me.TabPage5.Controls.Add(Me.importScopeButton)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(563, 214)
        Me.TabPage5.TabIndex = 8
        Me.TabPage5.ToolTip = "Page"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.scopeTern)
        Me.Panel4.Location = New System.Drawing.Point(17, 40)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(525, 148)
        Me.Panel4.TabIndex = 10
        '
        'scopeTern
        '
        Me.scopeTern.BorderMargin = True
        Me.scopeTern.Command = 0
        Me.scopeTern.Data = ""
        Me.scopeTern.DictPath = ""
        Me.scopeTern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scopeTern.DoClassCleanup = False
        Me.scopeTern.DocX = Nothing
        Me.scopeTern.FittedView = False
        Me.scopeTern.HorzScrollBar = False
        Me.scopeTern.HtmlAddOnKey = ""
        Me.scopeTern.InServer = False
        Me.scopeTern.InWebPage = False
        Me.scopeTern.Location = New System.Drawing.Point(0, 0)
        Me.scopeTern.Name = "scopeTern"
        Me.scopeTern.PageMode = True
        Me.scopeTern.PrintViewMode = True
        Me.scopeTern.ReadOnlyMode = False
        Me.scopeTern.RTFOutput = True
        Me.scopeTern.ShowRuler = False
        Me.scopeTern.ShowStatusBar = False
        Me.scopeTern.ShowToolBar = False
        Me.scopeTern.ShowVertRuler = False
        Me.scopeTern.Size = New System.Drawing.Size(523, 146)
        Me.scopeTern.SpellTimeKey = ""
        Me.scopeTern.TabIndex = 2
        Me.scopeTern.TernKey = ""
        Me.scopeTern.Text = "Tern1"
        Me.scopeTern.UseWindow = True
        Me.scopeTern.VertScrollBar = True
        Me.scopeTern.WordWrap = True
        '
        'fontSettingsScopeButton
        '
        Me.fontSettingsScopeButton.Location = New System.Drawing.Point(412, 196)
        Me.fontSettingsScopeButton.Name = "fontSettingsScopeButton"
        Me.fontSettingsScopeButton.Size = New System.Drawing.Size(131, 24)
        Me.fontSettingsScopeButton.TabIndex = 9
        Me.fontSettingsScopeButton.Text = "Font Settings"
        Me.fontSettingsScopeButton.UseVisualStyleBackColor = True
        '
        'pasteScopeButton
        '
        Me.pasteScopeButton.Location = New System.Drawing.Point(219, 196)
        Me.pasteScopeButton.Name = "pasteScopeButton"
        Me.pasteScopeButton.Size = New System.Drawing.Size(131, 24)
        Me.pasteScopeButton.TabIndex = 8
        Me.pasteScopeButton.Text = "Paste"
        Me.pasteScopeButton.UseVisualStyleBackColor = True
        '
        'importScopeButton
        '
        Me.importScopeButton.Location = New System.Drawing.Point(17, 196)
        Me.importScopeButton.Name = "importScopeButton"
        Me.importScopeButton.Size = New System.Drawing.Size(131, 24)
        Me.importScopeButton.TabIndex = 7
        Me.importScopeButton.Text = "Import"
        Me.importScopeButton.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(14, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(183, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Please enter the scope of the policy."
        '
        'TabPage6
        '
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(1, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(563, 214)
        Me.TabPage6.TabIndex = 9
        Me.TabPage6.ToolTip = "Page"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.nextButton)
        Me.Panel2.Controls.Add(Me.backButton)
        Me.Panel2.Controls.Add(Me.cancelButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 239)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(565, 40)
        Me.Panel2.TabIndex = 4
        '
        'nextButton
        '
        Me.nextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nextButton.Location = New System.Drawing.Point(489, 9)
        Me.nextButton.Name = "nextButton"
        Me.nextButton.Size = New System.Drawing.Size(70, 24)
        Me.nextButton.TabIndex = 2
        Me.nextButton.Text = "Next"
        Me.nextButton.UseVisualStyleBackColor = True
        '
        'backButton
        '
        Me.backButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.backButton.Location = New System.Drawing.Point(413, 9)
        Me.backButton.Name = "backButton"
        Me.backButton.Size = New System.Drawing.Size(70, 24)
        Me.backButton.TabIndex = 1
        Me.backButton.Text = "Back"
        Me.backButton.UseVisualStyleBackColor = True
        '
        'cancelButton
        '
        Me.cancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelButton.Location = New System.Drawing.Point(7, 9)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(70, 24)
        Me.cancelButton.TabIndex = 0
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'Timer3
        '
        Me.Timer3.Interval = 1
        '
        'Timer5
        '
        Me.Timer5.Interval = 2000
        '
        'AddNewPolicyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 279)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddNewPolicyForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AddPolicy"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents policyTitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents createdByDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents statusComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents modifiedByTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents approvedByTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents createdByTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents policyNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents selectButton As System.Windows.Forms.Button
    Friend WithEvents stepByStepRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents importFromFileRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents importFromResLibRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents browseButton As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fontSettingsDescriptionButton As System.Windows.Forms.Button
    Friend WithEvents pasteDescriptionButton As System.Windows.Forms.Button
    Friend WithEvents importDescriptionButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents descriptionTern As SubSystems.TE.Tern
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents purposeTern As SubSystems.TE.Tern
    Friend WithEvents fontSettingsPurposeButton As System.Windows.Forms.Button
    Friend WithEvents pastePurposeButton As System.Windows.Forms.Button
    Friend WithEvents importPurposeButton As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents scopeTern As SubSystems.TE.Tern
    Friend WithEvents fontSettingsScopeButton As System.Windows.Forms.Button
    Friend WithEvents pasteScopeButton As System.Windows.Forms.Button
    Friend WithEvents importScopeButton As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents nextButton As System.Windows.Forms.Button
    Friend WithEvents backButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents appByEmpListButton As System.Windows.Forms.Button
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents modifiedDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents fromLibraryButton As System.Windows.Forms.Button
    Friend WithEvents creByEmpListButton As System.Windows.Forms.Button
    Friend WithEvents modByEmpListButton As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents selectEmployeesButton As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents selectTagsButton As System.Windows.Forms.Button
End Class
