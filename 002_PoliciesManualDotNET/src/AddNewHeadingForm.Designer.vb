<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddNewHeadingForm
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
		Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
		Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
		Me.headingNameTextBox = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.ToolStripContainer1.ContentPanel.SuspendLayout()
		Me.ToolStripContainer1.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolStripContainer1
		'
		'
		'ToolStripContainer1.BottomToolStripPanel
		'
		Me.ToolStripContainer1.BottomToolStripPanelVisible = False
		'
		'ToolStripContainer1.ContentPanel
		'
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
		Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
		Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(379, 98)
		Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ToolStripContainer1.LeftToolStripPanelVisible = False
		Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStripContainer1.Name = "ToolStripContainer1"
		Me.ToolStripContainer1.RightToolStripPanelVisible = False
		Me.ToolStripContainer1.Size = New System.Drawing.Size(379, 98)
		Me.ToolStripContainer1.TabIndex = 0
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
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(379, 98)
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
		Me.TabControl1.Size = New System.Drawing.Size(373, 57)
		Me.TabControl1.TabIndex = 1
		Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1})
		Me.TabControl1.TextTips = True
		'
		'TabPage1
		'
		Me.TabPage1.BackColor = System.Drawing.Color.White
		Me.TabPage1.Controls.Add(Me.headingNameTextBox)
		Me.TabPage1.Controls.Add(Me.Label1)
		Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
		Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
		Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
		Me.TabPage1.Location = New System.Drawing.Point(1, 1)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
		Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
		Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
		Me.TabPage1.Size = New System.Drawing.Size(371, 55)
		Me.TabPage1.TabIndex = 4
		Me.TabPage1.ToolTip = "Page"
		'
		'headingNameTextBox
		'
		Me.headingNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.headingNameTextBox.Location = New System.Drawing.Point(110, 19)
		Me.headingNameTextBox.Name = "headingNameTextBox"
		Me.headingNameTextBox.Size = New System.Drawing.Size(232, 21)
		Me.headingNameTextBox.TabIndex = 1
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(20, 22)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(76, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Heading Name"
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.btnCancel)
		Me.Panel1.Controls.Add(Me.btnOK)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 66)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(373, 29)
		Me.Panel1.TabIndex = 0
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnCancel.Location = New System.Drawing.Point(311, 1)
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
		Me.btnOK.Location = New System.Drawing.Point(254, 1)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(51, 24)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'AddNewHeadingForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(379, 98)
		Me.Controls.Add(Me.ToolStripContainer1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AddNewHeadingForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "AddHeading"
		Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
		Me.ToolStripContainer1.ResumeLayout(False)
		Me.ToolStripContainer1.PerformLayout()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents headingNameTextBox As TextBox
End Class
