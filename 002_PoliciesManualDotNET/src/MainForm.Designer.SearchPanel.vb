' Declares the form's controls as fields that hold Nothing until code creates and assigns them, so
' touching one earlier throws a NullReferenceException. Every field is Friend WithEvents: code
' anywhere in the assembly can reach it, and any method whose Handles clause names it is attached
' to whatever instance the field holds, moving over when the field is reassigned. The form derives
' from the DotNetMagic form class, and some fields use that library's tab and tree controls
' alongside standard Windows Forms ones.
Partial Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Friend WithEvents terminologyPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents programOptionsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents resourceLibraryPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents reportsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents policyTreePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents newOpenPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents modByEmpListButton As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveAllPoliciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserGuideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents creByEmpListButton As System.Windows.Forms.Button
    Friend WithEvents ExportImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportPoliciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportPoliciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents applyItButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers may update these
    ''' controls directly without Invoke, and it fires only while Enabled is True.
    ''' </summary>
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents PolicyVersionControlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tagsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents policyVersionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tagButton As System.Windows.Forms.Button
    Friend WithEvents PolicyLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditTagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A SplitContainer exposes its two halves as its own Panel1 and Panel2 properties; these are
    ''' distinct from the form fields Panel1 and Panel2 declared below, which are ordinary
    ''' standalone Panel controls.
    ''' </summary>
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' This is the DotNetMagic tab control rather than the Windows Forms one, which is why TabPage8
    ''' and TabPage9 are typed as that library's TabPage class.
    ''' </summary>
    Friend WithEvents TabControl4 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage8 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents arrangeByComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage9 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents searchScopeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents searchButton As System.Windows.Forms.Button
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' TreeControl3 and TreeControl1 are DotNetMagic trees, so their nodes and events follow that
    ''' library's API rather than that of System.Windows.Forms.TreeView.
    ''' </summary>
    Friend WithEvents TreeControl3 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label14 As System.Windows.Forms.Label

End Class
