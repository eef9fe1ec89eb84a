<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvSrc = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.btnAdd = New System.Windows.Forms.Button
        Me.txtSrc = New System.Windows.Forms.TextBox
        Me.btnSource = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnReplace = New System.Windows.Forms.Button
        Me.tvDest = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.TxtDest = New System.Windows.Forms.TextBox
        Me.btnSearchDest = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvSrc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSrc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnReplace)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tvDest)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TxtDest)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSearchDest)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Size = New System.Drawing.Size(936, 558)
        Me.SplitContainer1.SplitterDistance = 465
        Me.SplitContainer1.TabIndex = 0
        '
        'tvSrc
        '
        Me.tvSrc.AllowDrop = True
        Me.tvSrc.FocusNode = Nothing
        Me.tvSrc.HotBackColor = System.Drawing.Color.Empty
        Me.tvSrc.HotForeColor = System.Drawing.Color.Empty
        Me.tvSrc.LabelEdit = False
        Me.tvSrc.Location = New System.Drawing.Point(12, 47)
        Me.tvSrc.Name = "tvSrc"
        Me.tvSrc.SelectedNode = Nothing
        Me.tvSrc.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tvSrc.SelectSameLevel = True
        Me.tvSrc.Size = New System.Drawing.Size(432, 446)
        Me.tvSrc.TabIndex = 3
        Me.tvSrc.Text = "TreeControl1"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(287, 501)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(157, 23)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "Copy to Destination"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtSrc
        '
        Me.txtSrc.Location = New System.Drawing.Point(78, 20)
        Me.txtSrc.Name = "txtSrc"
        Me.txtSrc.ReadOnly = True
        Me.txtSrc.Size = New System.Drawing.Size(285, 20)
        Me.txtSrc.TabIndex = 2
        '
        'btnSource
        '
        Me.btnSource.Location = New System.Drawing.Point(369, 18)
        Me.btnSource.Name = "btnSource"
        Me.btnSource.Size = New System.Drawing.Size(75, 23)
        Me.btnSource.TabIndex = 1
        Me.btnSource.Text = "Search"
        Me.btnSource.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source File"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 527)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Label3"
        Me.Label3.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(368, 501)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Close"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(8, 501)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(157, 23)
        Me.btnReplace.TabIndex = 6
        Me.btnReplace.Text = "Replace With Source File"
        Me.btnReplace.UseVisualStyleBackColor = True
        Me.btnReplace.Visible = False
        '
        'tvDest
        '
        Me.tvDest.AllowDrop = True
        Me.tvDest.FocusNode = Nothing
        Me.tvDest.HotBackColor = System.Drawing.Color.Empty
        Me.tvDest.HotForeColor = System.Drawing.Color.Empty
        Me.tvDest.LabelEdit = False
        Me.tvDest.Location = New System.Drawing.Point(8, 49)
        Me.tvDest.Name = "tvDest"
        Me.tvDest.SelectedNode = Nothing
        Me.tvDest.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tvDest.SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.SingleNoBubble
        Me.tvDest.Size = New System.Drawing.Size(432, 446)
        Me.tvDest.TabIndex = 4
        Me.tvDest.Text = "TreeControl1"
        '
        'TxtDest
        '
        Me.TxtDest.Location = New System.Drawing.Point(90, 22)
        Me.TxtDest.Name = "TxtDest"
        Me.TxtDest.ReadOnly = True
        Me.TxtDest.Size = New System.Drawing.Size(285, 20)
        Me.TxtDest.TabIndex = 5
        '
        'btnSearchDest
        '
        Me.btnSearchDest.Location = New System.Drawing.Point(381, 20)
        Me.btnSearchDest.Name = "btnSearchDest"
        Me.btnSearchDest.Size = New System.Drawing.Size(75, 23)
        Me.btnSearchDest.TabIndex = 4
        Me.btnSearchDest.Text = "Search"
        Me.btnSearchDest.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Destination File"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 558)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfer Data Employee"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtSrc As System.Windows.Forms.TextBox
    Friend WithEvents btnSource As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDest As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchDest As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tvSrc As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents tvDest As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
