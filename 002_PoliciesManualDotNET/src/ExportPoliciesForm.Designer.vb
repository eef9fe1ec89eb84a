<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportPoliciesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportPoliciesForm))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.SelsheetsTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.BrowseTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ExportItemListView = New System.Windows.Forms.ListView
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SelsheetsTabPage.SuspendLayout()
        Me.BrowseTabPage.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(417, 333)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'ToolStripContainer1.LeftToolStripPanel
        '
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        '
        'ToolStripContainer1.RightToolStripPanel
        '
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(417, 333)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(417, 333)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(411, 292)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.SelsheetsTabPage, Me.BrowseTabPage, Me.TabPage1})
        Me.TabControl1.TextTips = True
        '
        'SelsheetsTabPage
        '
        Me.SelsheetsTabPage.BackColor = System.Drawing.Color.White
        Me.SelsheetsTabPage.Controls.Add(Me.TreeControl1)
        Me.SelsheetsTabPage.Controls.Add(Me.Panel2)
        Me.SelsheetsTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.Location = New System.Drawing.Point(1, 24)
        Me.SelsheetsTabPage.Name = "SelsheetsTabPage"
        Me.SelsheetsTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.Selected = False
        Me.SelsheetsTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.SelsheetsTabPage.Size = New System.Drawing.Size(409, 267)
        Me.SelsheetsTabPage.TabIndex = 4
        Me.SelsheetsTabPage.Title = "Select sheets"
        Me.SelsheetsTabPage.ToolTip = "Page"
        '
        'TreeControl1
        '
        Me.TreeControl1.AutoEdit = False
        Me.TreeControl1.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.None
        Me.TreeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.Location = New System.Drawing.Point(0, 5)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.Size = New System.Drawing.Size(409, 262)
        Me.TreeControl1.TabIndex = 3
        Me.TreeControl1.Text = "TreeControl1"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(409, 5)
        Me.Panel2.TabIndex = 2
        '
        'BrowseTabPage
        '
        Me.BrowseTabPage.BackColor = System.Drawing.Color.White
        Me.BrowseTabPage.Controls.Add(Me.ExportItemListView)
        Me.BrowseTabPage.Controls.Add(Me.Label1)
        Me.BrowseTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.Location = New System.Drawing.Point(1, 24)
        Me.BrowseTabPage.Name = "BrowseTabPage"
        Me.BrowseTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.Selected = False
        Me.BrowseTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.BrowseTabPage.Size = New System.Drawing.Size(409, 267)
        Me.BrowseTabPage.TabIndex = 5
        Me.BrowseTabPage.Title = "Browse"
        Me.BrowseTabPage.ToolTip = "Page"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(235, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Please click on Export button below to proceed."
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(409, 267)
        Me.TabPage1.TabIndex = 6
        Me.TabPage1.ToolTip = "Page"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(195, 124)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(25, 25)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.NextButton)
        Me.Panel1.Controls.Add(Me.BackButton)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 301)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(411, 29)
        Me.Panel1.TabIndex = 0
        '
        'NextButton
        '
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Location = New System.Drawing.Point(338, 2)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(70, 24)
        Me.NextButton.TabIndex = 3
        Me.NextButton.Text = "Next"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'BackButton
        '
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BackButton.Location = New System.Drawing.Point(262, 2)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(70, 24)
        Me.BackButton.TabIndex = 2
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(50, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'Timer3
        '
        '
        'Timer2
        '
        '
        'ExportItemListView
        '
        Me.ExportItemListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExportItemListView.Location = New System.Drawing.Point(8, 27)
        Me.ExportItemListView.Name = "ExportItemListView"
        Me.ExportItemListView.Size = New System.Drawing.Size(393, 255)
        Me.ExportItemListView.TabIndex = 11
        Me.ExportItemListView.UseCompatibleStateImageBehavior = False
        '
        'ExportPoliciesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(417, 333)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportPoliciesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ExportPoliciesForm"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.SelsheetsTabPage.ResumeLayout(False)
        Me.BrowseTabPage.ResumeLayout(False)
        Me.BrowseTabPage.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SelsheetsTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents BrowseTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ExportItemListView As System.Windows.Forms.ListView
End Class
