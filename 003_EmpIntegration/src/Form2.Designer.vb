<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.NumGroup = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NumLN = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumFN = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumStart = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txtSrc = New System.Windows.Forms.TextBox()
        Me.btnSource = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumEmail = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.wbv = New SpreadsheetGear.Windows.Forms.WorkbookView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.tvDest = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.TxtDest = New System.Windows.Forms.TextBox()
        Me.btnSearchDest = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NumGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumEmail, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumGroup)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumLN)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumFN)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumStart)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSrc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumEmail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.wbv)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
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
        'NumGroup
        '
        Me.NumGroup.Location = New System.Drawing.Point(255, 78)
        Me.NumGroup.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumGroup.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumGroup.Name = "NumGroup"
        Me.NumGroup.Size = New System.Drawing.Size(42, 20)
        Me.NumGroup.TabIndex = 17
        Me.NumGroup.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(169, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Column Group"
        '
        'NumLN
        '
        Me.NumLN.Location = New System.Drawing.Point(113, 75)
        Me.NumLN.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumLN.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumLN.Name = "NumLN"
        Me.NumLN.Size = New System.Drawing.Size(42, 20)
        Me.NumLN.TabIndex = 15
        Me.NumLN.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Column Last Name"
        '
        'NumFN
        '
        Me.NumFN.Location = New System.Drawing.Point(113, 46)
        Me.NumFN.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumFN.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFN.Name = "NumFN"
        Me.NumFN.Size = New System.Drawing.Size(42, 20)
        Me.NumFN.TabIndex = 13
        Me.NumFN.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Column First Name"
        '
        'NumStart
        '
        Me.NumStart.Location = New System.Drawing.Point(113, 103)
        Me.NumStart.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumStart.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumStart.Name = "NumStart"
        Me.NumStart.Size = New System.Drawing.Size(42, 20)
        Me.NumStart.TabIndex = 11
        Me.NumStart.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Start Row Data"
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Start Row Data"
        '
        'NumEmail
        '
        Me.NumEmail.Location = New System.Drawing.Point(255, 49)
        Me.NumEmail.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumEmail.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumEmail.Name = "NumEmail"
        Me.NumEmail.Size = New System.Drawing.Size(42, 20)
        Me.NumEmail.TabIndex = 11
        Me.NumEmail.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(169, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Column Email"
        '
        'wbv
        '
        Me.wbv.AllowChartExplorer = False
        Me.wbv.AllowRangeExplorer = False
        Me.wbv.AllowShapeExplorer = False
        Me.wbv.AllowWorkbookDesigner = False
        Me.wbv.AllowWorkbookExplorer = False
        Me.wbv.Location = New System.Drawing.Point(15, 140)
        Me.wbv.Name = "wbv"
        Me.wbv.Size = New System.Drawing.Size(429, 345)
        Me.wbv.TabIndex = 9
        Me.wbv.WorkbookSetState = resources.GetString("wbv.WorkbookSetState")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(287, 501)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(157, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Copy to Destination"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(78, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(285, 20)
        Me.TextBox1.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(369, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Search"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Source File"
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
        Me.tvDest.SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.Node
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
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 558)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfer Data Employee"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NumGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumLN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtSrc As System.Windows.Forms.TextBox
    Friend WithEvents btnSource As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDest As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchDest As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents tvDest As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumFN As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumGroup As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumLN As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumEmail As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents wbv As SpreadsheetGear.Windows.Forms.WorkbookView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
