<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultantDetails
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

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
        Me.components = New System.ComponentModel.Container
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.ConDetailsTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.WebAddrTextBox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.FaxTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CountryTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ConAddr2TextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ConAddr1TextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BusiAgentLicTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ContactNameTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ConEmailTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ConShortTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ConLongTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ConDetailsTabPage.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(478, 358)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(478, 358)
        Me.ToolStripContainer1.TabIndex = 1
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(478, 358)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.TabControl1.Size = New System.Drawing.Size(472, 317)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.ConDetailsTabPage})
        Me.TabControl1.TextTips = True
        '
        'ConDetailsTabPage
        '
        Me.ConDetailsTabPage.BackColor = System.Drawing.Color.White
        Me.ConDetailsTabPage.Controls.Add(Me.WebAddrTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label11)
        Me.ConDetailsTabPage.Controls.Add(Me.FaxTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label10)
        Me.ConDetailsTabPage.Controls.Add(Me.PhoneTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label9)
        Me.ConDetailsTabPage.Controls.Add(Me.CountryTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label8)
        Me.ConDetailsTabPage.Controls.Add(Me.ConAddr2TextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label7)
        Me.ConDetailsTabPage.Controls.Add(Me.ConAddr1TextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label6)
        Me.ConDetailsTabPage.Controls.Add(Me.BusiAgentLicTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label5)
        Me.ConDetailsTabPage.Controls.Add(Me.ContactNameTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label4)
        Me.ConDetailsTabPage.Controls.Add(Me.ConEmailTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label3)
        Me.ConDetailsTabPage.Controls.Add(Me.ConShortTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label2)
        Me.ConDetailsTabPage.Controls.Add(Me.ConLongTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label1)
        Me.ConDetailsTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.Location = New System.Drawing.Point(1, 1)
        Me.ConDetailsTabPage.Name = "ConDetailsTabPage"
        Me.ConDetailsTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.Size = New System.Drawing.Size(470, 315)
        Me.ConDetailsTabPage.TabIndex = 4
        Me.ConDetailsTabPage.Title = "Consultant details"
        Me.ConDetailsTabPage.ToolTip = "Page"
        '
        'WebAddrTextBox
        '
        Me.WebAddrTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebAddrTextBox.Location = New System.Drawing.Point(211, 281)
        Me.WebAddrTextBox.Name = "WebAddrTextBox"
        Me.WebAddrTextBox.Size = New System.Drawing.Size(238, 21)
        Me.WebAddrTextBox.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(22, 283)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Web Address"
        '
        'FaxTextBox
        '
        Me.FaxTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FaxTextBox.Location = New System.Drawing.Point(211, 254)
        Me.FaxTextBox.Name = "FaxTextBox"
        Me.FaxTextBox.Size = New System.Drawing.Size(238, 21)
        Me.FaxTextBox.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 257)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(25, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Fax"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PhoneTextBox.Location = New System.Drawing.Point(211, 227)
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New System.Drawing.Size(238, 21)
        Me.PhoneTextBox.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 230)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Phone"
        '
        'CountryTextBox
        '
        Me.CountryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CountryTextBox.Location = New System.Drawing.Point(211, 200)
        Me.CountryTextBox.Name = "CountryTextBox"
        Me.CountryTextBox.Size = New System.Drawing.Size(238, 21)
        Me.CountryTextBox.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 203)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Country"
        '
        'ConAddr2TextBox
        '
        Me.ConAddr2TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConAddr2TextBox.Location = New System.Drawing.Point(211, 173)
        Me.ConAddr2TextBox.Name = "ConAddr2TextBox"
        Me.ConAddr2TextBox.Size = New System.Drawing.Size(238, 21)
        Me.ConAddr2TextBox.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Consultant Address 2"
        '
        'ConAddr1TextBox
        '
        Me.ConAddr1TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConAddr1TextBox.Location = New System.Drawing.Point(211, 146)
        Me.ConAddr1TextBox.Name = "ConAddr1TextBox"
        Me.ConAddr1TextBox.Size = New System.Drawing.Size(238, 21)
        Me.ConAddr1TextBox.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Consultant Address 1"
        '
        'BusiAgentLicTextBox
        '
        Me.BusiAgentLicTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BusiAgentLicTextBox.Location = New System.Drawing.Point(211, 119)
        Me.BusiAgentLicTextBox.Name = "BusiAgentLicTextBox"
        Me.BusiAgentLicTextBox.Size = New System.Drawing.Size(238, 21)
        Me.BusiAgentLicTextBox.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Business Agent License"
        '
        'ContactNameTextBox
        '
        Me.ContactNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContactNameTextBox.Location = New System.Drawing.Point(211, 92)
        Me.ContactNameTextBox.Name = "ContactNameTextBox"
        Me.ContactNameTextBox.Size = New System.Drawing.Size(238, 21)
        Me.ContactNameTextBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Contact Name*"
        '
        'ConEmailTextBox
        '
        Me.ConEmailTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConEmailTextBox.Location = New System.Drawing.Point(211, 65)
        Me.ConEmailTextBox.Name = "ConEmailTextBox"
        Me.ConEmailTextBox.Size = New System.Drawing.Size(238, 21)
        Me.ConEmailTextBox.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Email Address of Consultancy*"
        '
        'ConShortTextBox
        '
        Me.ConShortTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConShortTextBox.Location = New System.Drawing.Point(211, 38)
        Me.ConShortTextBox.Name = "ConShortTextBox"
        Me.ConShortTextBox.Size = New System.Drawing.Size(238, 21)
        Me.ConShortTextBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name of Consultancy (Short)*"
        '
        'ConLongTextBox
        '
        Me.ConLongTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConLongTextBox.Location = New System.Drawing.Point(211, 11)
        Me.ConLongTextBox.Name = "ConLongTextBox"
        Me.ConLongTextBox.Size = New System.Drawing.Size(238, 21)
        Me.ConLongTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name of Consultancy*"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 326)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 29)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(419, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(362, 1)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'Timer2
        '
        '
        'frmConsultantDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(478, 358)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultantDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmConsultantDetails"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ConDetailsTabPage.ResumeLayout(False)
        Me.ConDetailsTabPage.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ConDetailsTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ConLongTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ConAddr2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ConAddr1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BusiAgentLicTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ContactNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ConEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ConShortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FaxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents WebAddrTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
