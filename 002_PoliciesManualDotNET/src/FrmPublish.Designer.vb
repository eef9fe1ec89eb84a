<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPublish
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPublish))
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnNext = New System.Windows.Forms.Button
        Me.cboCompany = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.chkSaveID = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnLogonKPIDash = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.pictbox1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.tcDoc = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnTemplate = New System.Windows.Forms.Button
        Me.lblmsg = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnChoosePolicy = New System.Windows.Forms.Button
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.tcPolicy = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cboTemplate = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnNewTemplate = New System.Windows.Forms.Button
        Me.lblprogress = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnBackCategory = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbDetail = New System.Windows.Forms.RadioButton
        Me.rbSum = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.btnBackToTDoc = New System.Windows.Forms.Button
        Me.btnRemoveSelected = New System.Windows.Forms.Button
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.listTemplate = New System.Windows.Forms.ListBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pictbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.BackColor = System.Drawing.Color.White
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(899, 619)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.pictbox1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(897, 594)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Logon"
        Me.TabPage1.ToolTip = "Page"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkLabel1)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(866, 120)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "What is publish?"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.LinkLabel1.Location = New System.Drawing.Point(246, 88)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(418, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://maushub.example/documents-policies-procedures-health-and-safety"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 20)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(840, 90)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnNext)
        Me.GroupBox2.Controls.Add(Me.cboCompany)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(524, 466)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 104)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Company Selection"
        Me.GroupBox2.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(246, 73)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(101, 23)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "NEXT"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'cboCompany
        '
        Me.cboCompany.FormattingEnabled = True
        Me.cboCompany.Location = New System.Drawing.Point(6, 46)
        Me.cboCompany.Name = "cboCompany"
        Me.cboCompany.Size = New System.Drawing.Size(338, 21)
        Me.cboCompany.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Select company from the list:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPwd)
        Me.GroupBox1.Controls.Add(Me.txtUser)
        Me.GroupBox1.Controls.Add(Me.chkSaveID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnLogonKPIDash)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 466)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 104)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BRADANOR HUB authentication"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(96, 47)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(312, 21)
        Me.txtPwd.TabIndex = 9
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(96, 20)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(312, 21)
        Me.txtUser.TabIndex = 8
        '
        'chkSaveID
        '
        Me.chkSaveID.AutoSize = True
        Me.chkSaveID.Checked = True
        Me.chkSaveID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveID.Location = New System.Drawing.Point(96, 77)
        Me.chkSaveID.Name = "chkSaveID"
        Me.chkSaveID.Size = New System.Drawing.Size(159, 17)
        Me.chkSaveID.TabIndex = 2
        Me.chkSaveID.Text = "Save User ID and Password"
        Me.chkSaveID.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Password"
        '
        'btnLogonKPIDash
        '
        Me.btnLogonKPIDash.Location = New System.Drawing.Point(307, 73)
        Me.btnLogonKPIDash.Name = "btnLogonKPIDash"
        Me.btnLogonKPIDash.Size = New System.Drawing.Size(101, 23)
        Me.btnLogonKPIDash.TabIndex = 1
        Me.btnLogonKPIDash.Text = "Submit"
        Me.btnLogonKPIDash.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "User ID"
        '
        'pictbox1
        '
        Me.pictbox1.Image = CType(resources.GetObject("pictbox1.Image"), System.Drawing.Image)
        Me.pictbox1.Location = New System.Drawing.Point(11, 130)
        Me.pictbox1.Name = "pictbox1"
        Me.pictbox1.Size = New System.Drawing.Size(866, 321)
        Me.pictbox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictbox1.TabIndex = 5
        Me.pictbox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tcDoc)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 1)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(897, 594)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Choose Tree Doc"
        Me.TabPage2.ToolTip = "Page"
        '
        'tcDoc
        '
        Me.tcDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDoc.FocusNode = Nothing
        Me.tcDoc.HotBackColor = System.Drawing.Color.Empty
        Me.tcDoc.HotForeColor = System.Drawing.Color.Empty
        Me.tcDoc.Location = New System.Drawing.Point(0, 72)
        Me.tcDoc.Name = "tcDoc"
        Me.tcDoc.SelectedNode = Nothing
        Me.tcDoc.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tcDoc.Size = New System.Drawing.Size(897, 490)
        Me.tcDoc.TabIndex = 4
        Me.tcDoc.Text = "TreeControl1"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnTemplate)
        Me.Panel4.Controls.Add(Me.lblmsg)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 562)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(897, 32)
        Me.Panel4.TabIndex = 3
        '
        'btnTemplate
        '
        Me.btnTemplate.Location = New System.Drawing.Point(811, 6)
        Me.btnTemplate.Name = "btnTemplate"
        Me.btnTemplate.Size = New System.Drawing.Size(75, 23)
        Me.btnTemplate.TabIndex = 1
        Me.btnTemplate.Text = "&Template"
        Me.btnTemplate.UseVisualStyleBackColor = True
        '
        'lblmsg
        '
        Me.lblmsg.AutoSize = True
        Me.lblmsg.Location = New System.Drawing.Point(9, 11)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(36, 13)
        Me.lblmsg.TabIndex = 0
        Me.lblmsg.Text = "lblmsg"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnChoosePolicy)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(897, 72)
        Me.Panel1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(236, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Select Destination Folder then click button NEXT"
        '
        'btnChoosePolicy
        '
        Me.btnChoosePolicy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChoosePolicy.Location = New System.Drawing.Point(811, 16)
        Me.btnChoosePolicy.Name = "btnChoosePolicy"
        Me.btnChoosePolicy.Size = New System.Drawing.Size(75, 23)
        Me.btnChoosePolicy.TabIndex = 0
        Me.btnChoosePolicy.Text = "&Next"
        Me.btnChoosePolicy.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.tcPolicy)
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 1)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(897, 594)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.Title = "Choose Policy"
        Me.TabPage3.ToolTip = "Page"
        '
        'tcPolicy
        '
        Me.tcPolicy.AutoEdit = False
        Me.tcPolicy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcPolicy.FocusNode = Nothing
        Me.tcPolicy.HotBackColor = System.Drawing.Color.Empty
        Me.tcPolicy.HotForeColor = System.Drawing.Color.Empty
        Me.tcPolicy.Location = New System.Drawing.Point(0, 80)
        Me.tcPolicy.Name = "tcPolicy"
        Me.tcPolicy.NodesSelectable = False
        Me.tcPolicy.SelectedNode = Nothing
        Me.tcPolicy.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tcPolicy.SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.MultiNoCascade
        Me.tcPolicy.Size = New System.Drawing.Size(897, 464)
        Me.tcPolicy.TabIndex = 3
        Me.tcPolicy.Text = "TreeControl1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cboTemplate)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.btnNewTemplate)
        Me.Panel3.Controls.Add(Me.lblprogress)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 544)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(897, 50)
        Me.Panel3.TabIndex = 2
        '
        'cboTemplate
        '
        Me.cboTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplate.FormattingEnabled = True
        Me.cboTemplate.Location = New System.Drawing.Point(464, 23)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(296, 21)
        Me.cboTemplate.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(382, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Use Template: "
        '
        'btnNewTemplate
        '
        Me.btnNewTemplate.Location = New System.Drawing.Point(771, 21)
        Me.btnNewTemplate.Name = "btnNewTemplate"
        Me.btnNewTemplate.Size = New System.Drawing.Size(102, 23)
        Me.btnNewTemplate.TabIndex = 5
        Me.btnNewTemplate.Text = "Save as Template"
        Me.btnNewTemplate.UseVisualStyleBackColor = True
        '
        'lblprogress
        '
        Me.lblprogress.AutoSize = True
        Me.lblprogress.Location = New System.Drawing.Point(11, 3)
        Me.lblprogress.Name = "lblprogress"
        Me.lblprogress.Size = New System.Drawing.Size(59, 13)
        Me.lblprogress.TabIndex = 0
        Me.lblprogress.Text = "lblprogress"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnBackCategory)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.btnSubmit)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(897, 80)
        Me.Panel2.TabIndex = 1
        '
        'btnBackCategory
        '
        Me.btnBackCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBackCategory.Location = New System.Drawing.Point(771, 8)
        Me.btnBackCategory.Name = "btnBackCategory"
        Me.btnBackCategory.Size = New System.Drawing.Size(101, 23)
        Me.btnBackCategory.TabIndex = 8
        Me.btnBackCategory.Text = "&Back"
        Me.btnBackCategory.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Publish Format: "
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbDetail)
        Me.GroupBox3.Controls.Add(Me.rbSum)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(97, 36)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(199, 33)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.Checked = True
        Me.rbDetail.Location = New System.Drawing.Point(109, 11)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(85, 17)
        Me.rbDetail.TabIndex = 1
        Me.rbDetail.TabStop = True
        Me.rbDetail.Text = "Multiple Files"
        Me.rbDetail.UseVisualStyleBackColor = True
        '
        'rbSum
        '
        Me.rbSum.AutoSize = True
        Me.rbSum.Location = New System.Drawing.Point(6, 11)
        Me.rbSum.Name = "rbSum"
        Me.rbSum.Size = New System.Drawing.Size(72, 17)
        Me.rbSum.TabIndex = 0
        Me.rbSum.Text = "Single File"
        Me.rbSum.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Select Policy"
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubmit.Location = New System.Drawing.Point(771, 44)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(101, 23)
        Me.btnSubmit.TabIndex = 0
        Me.btnSubmit.Text = "&Submit"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnBackToTDoc)
        Me.TabPage4.Controls.Add(Me.btnRemoveSelected)
        Me.TabPage4.Controls.Add(Me.btnRemoveAll)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.listTemplate)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 1)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(897, 594)
        Me.TabPage4.TabIndex = 7
        Me.TabPage4.Title = "Remove Template"
        Me.TabPage4.ToolTip = "Page"
        '
        'btnBackToTDoc
        '
        Me.btnBackToTDoc.Location = New System.Drawing.Point(447, 433)
        Me.btnBackToTDoc.Name = "btnBackToTDoc"
        Me.btnBackToTDoc.Size = New System.Drawing.Size(134, 23)
        Me.btnBackToTDoc.TabIndex = 4
        Me.btnBackToTDoc.Text = "&Back"
        Me.btnBackToTDoc.UseVisualStyleBackColor = True
        '
        'btnRemoveSelected
        '
        Me.btnRemoveSelected.Location = New System.Drawing.Point(447, 85)
        Me.btnRemoveSelected.Name = "btnRemoveSelected"
        Me.btnRemoveSelected.Size = New System.Drawing.Size(134, 23)
        Me.btnRemoveSelected.TabIndex = 3
        Me.btnRemoveSelected.Text = "Remove &Selected List"
        Me.btnRemoveSelected.UseVisualStyleBackColor = True
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(447, 49)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(134, 23)
        Me.btnRemoveAll.TabIndex = 2
        Me.btnRemoveAll.Text = "Remove &All"
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.Label8.Location = New System.Drawing.Point(25, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Template:"
        '
        'listTemplate
        '
        Me.listTemplate.FormattingEnabled = True
        Me.listTemplate.Location = New System.Drawing.Point(28, 49)
        Me.listTemplate.Name = "listTemplate"
        Me.listTemplate.Size = New System.Drawing.Size(391, 407)
        Me.listTemplate.TabIndex = 0
        '
        'FrmPublish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 619)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FrmPublish"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Publishing to BRADANOR HUB"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pictbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents btnLogonKPIDash As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSaveID As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents cboCompany As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnChoosePolicy As System.Windows.Forms.Button
    Friend WithEvents tcPolicy As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblprogress As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents tcDoc As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbSum As System.Windows.Forms.RadioButton
    Friend WithEvents btnNewTemplate As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnBackCategory As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents btnBackToTDoc As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSelected As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents listTemplate As System.Windows.Forms.ListBox
    Friend WithEvents btnTemplate As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pictbox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
