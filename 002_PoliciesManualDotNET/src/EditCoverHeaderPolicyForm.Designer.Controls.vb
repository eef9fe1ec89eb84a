' Declares the controls of a dialog, derived from the DotNetMagic form class, for editing cover,
' header and policy-title formatting: page style, paragraph and title-field choices, background
' colour, logo file, font and alignment, grouped on nested tab pages. Every field is Friend
' WithEvents, so handlers declared with Handles on these names in the partial class attach
' automatically. Assigning a new control to a field moves those handlers to it. The fields stay
' Nothing until assigned, so nothing may touch them before that.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Partial Class EditCoverHeaderPolicyForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These two buttons are plain Windows Forms buttons, so their clicks arrive as ordinary Button
    ''' Click events.
    ''' </summary>
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The tab controls and pages come from the DotNetMagic library, not System.Windows.Forms, so
    ''' their events and properties follow that library's TabControl.
    ''' </summary>
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage6 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage7 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pageStyleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents paraCoverComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The cover colour button is paired with a picture box, and the header section repeats this
    ''' pair further down.
    ''' </summary>
    Friend WithEvents backColorCoverButton As System.Windows.Forms.Button
    Friend WithEvents coverBackgroundPictureBox As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The logo button, file-name text box and include check box form one cover logo group; the
    ''' header has a matching trio.
    ''' </summary>
    Friend WithEvents logoCoverButton As System.Windows.Forms.Button
    Friend WithEvents coverLogoFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents coverIncludeLogoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AlignmentGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FontGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents fontCoverButton As System.Windows.Forms.Button
    Friend WithEvents fontCoverLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Tern1, Tern2 and Tern3 are typed from the SubSystems.TE namespace; being WithEvents, their
    ''' events can be handled like the other controls'.
    ''' </summary>
    Friend WithEvents Tern1 As SubSystems.TE.Tern
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Tern2 As SubSystems.TE.Tern
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The header fields mirror the cover ones, so a change to one section's handling often needs
    ''' the same change in the other.
    ''' </summary>
    Friend WithEvents backColorHeaderButton As System.Windows.Forms.Button
    Friend WithEvents headerBackgroundPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents logoHeaderButton As System.Windows.Forms.Button
    Friend WithEvents headerLogoFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents headerIncludeLogoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents fontHeaderButton As System.Windows.Forms.Button
    Friend WithEvents fontHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents paraHeaderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Tern3 As SubSystems.TE.Tern
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents fontPolicyButton As System.Windows.Forms.Button
    Friend WithEvents fontPolicyLabel As System.Windows.Forms.Label
    Friend WithEvents titleFldsPolicyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' FontDialog1 is a component rather than a visible control; after ShowDialog returns OK, its
    ''' Font property holds the chosen font.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The cover alignment buttons are ToolStripButtons on a ToolStrip, so their clicks arrive as
    ''' ToolStripItem Click events, not Button events.
    ''' </summary>
    Friend WithEvents coverToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents coverLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents coverCenterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
End Class
