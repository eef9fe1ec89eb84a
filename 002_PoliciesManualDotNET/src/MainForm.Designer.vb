Partial Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents ProductActivationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TmpPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBarPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBarLabel As System.Windows.Forms.Label
    Private WithEvents TabbedGroups1 As Crownwood.DotNetMagic.Controls.TabbedGroups
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPoliciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportPoliciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParagraphToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BulletsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditStylesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageBreakToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebAddressLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditHyperlinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewPolicyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewHeadingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteThePolicyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteTheHeadingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameThePolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetThePolicyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeforeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AsChildToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminologyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultantDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditEmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapEmployeeDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReconfigureHandbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.PolicyVersionControlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolicyLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnderstandingEmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationGeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationViaEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewComplianceByPoliciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewComplianceByEmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.PublishThePolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BRADANORDashboardAuthenticationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebApprovalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetPolicyRefToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapPolicyRefWhenMovingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllPoliciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.GenerateResourceRtfFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateResourceFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapResourceDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeAdminPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomiseAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailBodyTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.TreeViewBackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.helpPdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserGuideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModificationHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProductActivationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.quickStartToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.compileHandbookToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.goBackwardToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.policyToolStripSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.AddNewPolicyToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewHeadingToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteThePolicyToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteTheHeadingToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameThePolicyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetThePolicyToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeforeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfterToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.AsChildToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.goForwardToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.styleListToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonPublish = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.authorModeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.StyleToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.FontToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.SizeToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.BoldToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ItalicToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.UnderlineToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeftToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CenterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.RightToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.JustifyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.NumberingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BulletsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DecIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.IncIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripBtnParagraph = New System.Windows.Forms.ToolStripButton()
        Me.TmpPanel = New System.Windows.Forms.Panel()
        Me.ProgressBarPanel = New System.Windows.Forms.Panel()
        Me.ProgressBarLabel = New System.Windows.Forms.Label()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.newOpenPictureBox = New System.Windows.Forms.PictureBox()
        Me.policyTreePictureBox = New System.Windows.Forms.PictureBox()
        Me.reportsPictureBox = New System.Windows.Forms.PictureBox()
        Me.resourceLibraryPictureBox = New System.Windows.Forms.PictureBox()
        Me.programOptionsPictureBox = New System.Windows.Forms.PictureBox()
        Me.terminologyPictureBox = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TabControl4 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage8 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ButtonWithStyle1 = New Crownwood.DotNetMagic.Controls.ButtonWithStyle()
        Me.arrangeByComboBox = New System.Windows.Forms.ComboBox()
        Me.TabPage9 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ButtonWithStyle2 = New Crownwood.DotNetMagic.Controls.ButtonWithStyle()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.searchWordTextBox = New System.Windows.Forms.TextBox()
        Me.searchButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.searchScopeComboBox = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TreeControl3 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TmpBPanel = New System.Windows.Forms.Panel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.policyTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.policyNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.createdByTextBox = New System.Windows.Forms.TextBox()
        Me.creByEmpListButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.createdDateTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.modifiedByTextBox = New System.Windows.Forms.TextBox()
        Me.modByEmpListButton = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.modifiedDateTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.approvedByTextBox = New System.Windows.Forms.TextBox()
        Me.appByEmpListButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.statusComboBox = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.whomToApplyTextBox = New System.Windows.Forms.TextBox()
        Me.whomToApplyButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.policyVersionTextBox = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tagsTextBox = New System.Windows.Forms.TextBox()
        Me.tagButton = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ExportHandbookToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.emailHandbookToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MPanel = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.applyItButton = New System.Windows.Forms.Button()
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TreeControl2 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TabControl3 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TabPage7 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.policyTreeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewHeadingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewPolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteTheHeadingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteThePolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameTheNodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutNodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteNodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetThePolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeforeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.AsChildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tern1ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateFieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.FontContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParagraphContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberingContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BulletsContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabbedGroups1 = New Crownwood.DotNetMagic.Controls.TabbedGroups()
        Me.imageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.TmpPanel.SuspendLayout()
        Me.ProgressBarPanel.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.newOpenPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.policyTreePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.reportsPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.resourceLibraryPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.programOptionsPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.terminologyPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.policyTreeContextMenuStrip.SuspendLayout()
        Me.Tern1ContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TmpPanel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1000, 604)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1000, 700)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip5)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.FormatToolStripMenuItem, Me.InsertToolStripMenuItem, Me.PolicyToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator32, Me.ExportImportToolStripMenuItem, Me.toolStripSeparator1, Me.PageSetupToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.toolStripSeparator3, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.toolStripSeparator4, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontToolStripMenuItem, Me.ParagraphToolStripMenuItem, Me.NumberingToolStripMenuItem, Me.BulletsToolStripMenuItem, Me.EditStylesToolStripMenuItem})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Text = "F&ormat"
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PageBreakToolStripMenuItem, Me.ToolStripSeparator14, Me.FileToolStripMenuItem1, Me.PictureToolStripMenuItem, Me.WebAddressLinkToolStripMenuItem, Me.EditHyperlinkToolStripMenuItem})
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Text = "&Insert"
        '
        'PolicyToolStripMenuItem
        '
        Me.PolicyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewPolicyToolStripMenuItem1, Me.AddNewHeadingToolStripMenuItem1, Me.ToolStripSeparator17, Me.DeleteThePolicyToolStripMenuItem1, Me.DeleteTheHeadingToolStripMenuItem1, Me.ToolStripSeparator18, Me.MoveUpToolStripMenuItem1, Me.MoveDownToolStripMenuItem1, Me.ToolStripSeparator19, Me.RenameThePolicyToolStripMenuItem, Me.ToolStripSeparator20, Me.CutToolStripMenuItem1, Me.PasteToolStripMenuItem1, Me.ToolStripSeparator44, Me.ResetThePolicyToolStripMenuItem1})
        Me.PolicyToolStripMenuItem.Name = "PolicyToolStripMenuItem"
        Me.PolicyToolStripMenuItem.Text = "&Policy"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TerminologyToolStripMenuItem, Me.ConsultantDetailsToolStripMenuItem, Me.ClientDetailsToolStripMenuItem, Me.EditEmployeesToolStripMenuItem, Me.MapEmployeeDatabaseToolStripMenuItem, Me.EditTagsToolStripMenuItem, Me.ToolStripSeparator26, Me.ReconfigureHandbookToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ToolStripSeparator13, Me.PolicyVersionControlToolStripMenuItem, Me.PolicyLogToolStripMenuItem, Me.ToolStripSeparator33, Me.UnderstandingEmployeesToolStripMenuItem, Me.NotificationGeneralToolStripMenuItem, Me.NotificationViaEmailToolStripMenuItem, Me.ViewComplianceByPoliciesToolStripMenuItem, Me.ViewComplianceByEmployeesToolStripMenuItem, Me.ToolStripSeparator42, Me.PublishThePolicyToolStripMenuItem, Me.BRADANORDashboardAuthenticationToolStripMenuItem, Me.WebApprovalToolStripMenuItem, Me.ToolStripSeparator28, Me.SetPolicyRefToolStripMenuItem, Me.SwapPolicyRefWhenMovingToolStripMenuItem, Me.RemoveAllPoliciesToolStripMenuItem, Me.ToolStripSeparator46, Me.GenerateResourceRtfFilesToolStripMenuItem, Me.UpdateResourceFolderToolStripMenuItem, Me.MapResourceDirectoryToolStripMenuItem, Me.ChangeAdminPasswordToolStripMenuItem, Me.CustomiseAdminToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.helpPdfToolStripMenuItem, Me.UserGuideToolStripMenuItem, Me.ToolStripSeparator27, Me.ModificationHistoryToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ToolStripSeparator41, Me.CheckForUpdatesToolStripMenuItem, Me.toolStripSeparator5, Me.ProductActivationToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Text = "&New Handbook..."
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Text = "&Open Handbook..."
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        '
        'ExportImportToolStripMenuItem
        '
        Me.ExportImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportPoliciesToolStripMenuItem, Me.ImportPoliciesToolStripMenuItem})
        Me.ExportImportToolStripMenuItem.Name = "ExportImportToolStripMenuItem"
        Me.ExportImportToolStripMenuItem.Text = "Export/Import"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Text = "Page Set&up..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ExportPoliciesToolStripMenuItem
        '
        Me.ExportPoliciesToolStripMenuItem.Name = "ExportPoliciesToolStripMenuItem"
        Me.ExportPoliciesToolStripMenuItem.Text = "&Export Policies..."
        '
        'ImportPoliciesToolStripMenuItem
        '
        Me.ImportPoliciesToolStripMenuItem.Name = "ImportPoliciesToolStripMenuItem"
        Me.ImportPoliciesToolStripMenuItem.Text = "&Import Policies..."
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Text = "&Redo"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Text = "&Font..."
        '
        'ParagraphToolStripMenuItem
        '
        Me.ParagraphToolStripMenuItem.Name = "ParagraphToolStripMenuItem"
        Me.ParagraphToolStripMenuItem.Text = "&Paragraph..."
        '
        'NumberingToolStripMenuItem
        '
        Me.NumberingToolStripMenuItem.Name = "NumberingToolStripMenuItem"
        Me.NumberingToolStripMenuItem.Text = "&Numbering"
        '
        'BulletsToolStripMenuItem
        '
        Me.BulletsToolStripMenuItem.Name = "BulletsToolStripMenuItem"
        Me.BulletsToolStripMenuItem.Text = "&Bullets"
        '
        'EditStylesToolStripMenuItem
        '
        Me.EditStylesToolStripMenuItem.Name = "EditStylesToolStripMenuItem"
        Me.EditStylesToolStripMenuItem.Text = "Edit &Styles..."
        '
        'PageBreakToolStripMenuItem
        '
        Me.PageBreakToolStripMenuItem.Name = "PageBreakToolStripMenuItem"
        Me.PageBreakToolStripMenuItem.Text = "Page &Break"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Text = "&File..."
        '
        'PictureToolStripMenuItem
        '
        Me.PictureToolStripMenuItem.Name = "PictureToolStripMenuItem"
        Me.PictureToolStripMenuItem.Text = "&Picture..."
        '
        'WebAddressLinkToolStripMenuItem
        '
        Me.WebAddressLinkToolStripMenuItem.Name = "WebAddressLinkToolStripMenuItem"
        Me.WebAddressLinkToolStripMenuItem.Text = "&Web Address Link..."
        '
        'EditHyperlinkToolStripMenuItem
        '
        Me.EditHyperlinkToolStripMenuItem.Name = "EditHyperlinkToolStripMenuItem"
        Me.EditHyperlinkToolStripMenuItem.Text = "&Edit Hyperlink..."
        '
        'AddNewPolicyToolStripMenuItem1
        '
        Me.AddNewPolicyToolStripMenuItem1.Name = "AddNewPolicyToolStripMenuItem1"
        Me.AddNewPolicyToolStripMenuItem1.Text = "Add New Policy"
        '
        'AddNewHeadingToolStripMenuItem1
        '
        Me.AddNewHeadingToolStripMenuItem1.Name = "AddNewHeadingToolStripMenuItem1"
        Me.AddNewHeadingToolStripMenuItem1.Text = "Add New Heading"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        '
        'DeleteThePolicyToolStripMenuItem1
        '
        Me.DeleteThePolicyToolStripMenuItem1.Name = "DeleteThePolicyToolStripMenuItem1"
        Me.DeleteThePolicyToolStripMenuItem1.Text = "Delete the Policy"
        '
        'DeleteTheHeadingToolStripMenuItem1
        '
        Me.DeleteTheHeadingToolStripMenuItem1.Name = "DeleteTheHeadingToolStripMenuItem1"
        Me.DeleteTheHeadingToolStripMenuItem1.Text = "Delete the Heading"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        '
        'MoveUpToolStripMenuItem1
        '
        Me.MoveUpToolStripMenuItem1.Name = "MoveUpToolStripMenuItem1"
        Me.MoveUpToolStripMenuItem1.Text = "Move &Up"
        '
        'MoveDownToolStripMenuItem1
        '
        Me.MoveDownToolStripMenuItem1.Name = "MoveDownToolStripMenuItem1"
        Me.MoveDownToolStripMenuItem1.Text = "Move &Down"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        '
        'RenameThePolicyToolStripMenuItem
        '
        Me.RenameThePolicyToolStripMenuItem.Name = "RenameThePolicyToolStripMenuItem"
        Me.RenameThePolicyToolStripMenuItem.Text = "Rename the Policy"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        '
        'CutToolStripMenuItem1
        '
        Me.CutToolStripMenuItem1.Name = "CutToolStripMenuItem1"
        Me.CutToolStripMenuItem1.Text = "Cu&t"
        '
        'PasteToolStripMenuItem1
        '
        Me.PasteToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeforeToolStripMenuItem1, Me.AfterToolStripMenuItem1, Me.ToolStripSeparator16, Me.AsChildToolStripMenuItem1})
        Me.PasteToolStripMenuItem1.Name = "PasteToolStripMenuItem1"
        Me.PasteToolStripMenuItem1.Text = "&Paste"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        '
        'ResetThePolicyToolStripMenuItem1
        '
        Me.ResetThePolicyToolStripMenuItem1.Name = "ResetThePolicyToolStripMenuItem1"
        Me.ResetThePolicyToolStripMenuItem1.Text = "Reset the Policy..."
        '
        'BeforeToolStripMenuItem1
        '
        Me.BeforeToolStripMenuItem1.Name = "BeforeToolStripMenuItem1"
        Me.BeforeToolStripMenuItem1.Text = "&Before"
        '
        'AfterToolStripMenuItem1
        '
        Me.AfterToolStripMenuItem1.Name = "AfterToolStripMenuItem1"
        Me.AfterToolStripMenuItem1.Text = "&After"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        '
        'AsChildToolStripMenuItem1
        '
        Me.AsChildToolStripMenuItem1.Name = "AsChildToolStripMenuItem1"
        Me.AsChildToolStripMenuItem1.Text = "As &Child"
        '
        'TerminologyToolStripMenuItem
        '
        Me.TerminologyToolStripMenuItem.Name = "TerminologyToolStripMenuItem"
        Me.TerminologyToolStripMenuItem.Text = "&Terminology..."
        '
        'ConsultantDetailsToolStripMenuItem
        '
        Me.ConsultantDetailsToolStripMenuItem.Name = "ConsultantDetailsToolStripMenuItem"
        Me.ConsultantDetailsToolStripMenuItem.Text = "Consultant Details..."
        '
        'ClientDetailsToolStripMenuItem
        '
        Me.ClientDetailsToolStripMenuItem.Name = "ClientDetailsToolStripMenuItem"
        Me.ClientDetailsToolStripMenuItem.Text = "Client Details..."
        '
        'EditEmployeesToolStripMenuItem
        '
        Me.EditEmployeesToolStripMenuItem.Name = "EditEmployeesToolStripMenuItem"
        Me.EditEmployeesToolStripMenuItem.Text = "Edit &Employees..."
        '
        'MapEmployeeDatabaseToolStripMenuItem
        '
        Me.MapEmployeeDatabaseToolStripMenuItem.Name = "MapEmployeeDatabaseToolStripMenuItem"
        Me.MapEmployeeDatabaseToolStripMenuItem.Text = "Map Employee Database..."
        '
        'EditTagsToolStripMenuItem
        '
        Me.EditTagsToolStripMenuItem.Name = "EditTagsToolStripMenuItem"
        Me.EditTagsToolStripMenuItem.Text = "Edit Ta&gs..."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        '
        'ReconfigureHandbookToolStripMenuItem
        '
        Me.ReconfigureHandbookToolStripMenuItem.Name = "ReconfigureHandbookToolStripMenuItem"
        Me.ReconfigureHandbookToolStripMenuItem.Text = "&Reconfigure Handbook..."
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmailBodyTextToolStripMenuItem, Me.ToolStripSeparator22, Me.TreeViewBackgroundToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        '
        'PolicyVersionControlToolStripMenuItem
        '
        Me.PolicyVersionControlToolStripMenuItem.Name = "PolicyVersionControlToolStripMenuItem"
        Me.PolicyVersionControlToolStripMenuItem.Text = "Policy Version Control..."
        '
        'PolicyLogToolStripMenuItem
        '
        Me.PolicyLogToolStripMenuItem.Name = "PolicyLogToolStripMenuItem"
        Me.PolicyLogToolStripMenuItem.Text = "Policy Log..."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        '
        'UnderstandingEmployeesToolStripMenuItem
        '
        Me.UnderstandingEmployeesToolStripMenuItem.Name = "UnderstandingEmployeesToolStripMenuItem"
        Me.UnderstandingEmployeesToolStripMenuItem.Text = "Understanding Employee Notification..."
        '
        'NotificationGeneralToolStripMenuItem
        '
        Me.NotificationGeneralToolStripMenuItem.Name = "NotificationGeneralToolStripMenuItem"
        Me.NotificationGeneralToolStripMenuItem.Text = "Notification [General]..."
        '
        'NotificationViaEmailToolStripMenuItem
        '
        Me.NotificationViaEmailToolStripMenuItem.Name = "NotificationViaEmailToolStripMenuItem"
        Me.NotificationViaEmailToolStripMenuItem.Text = "Notification [Via Email]..."
        '
        'ViewComplianceByPoliciesToolStripMenuItem
        '
        Me.ViewComplianceByPoliciesToolStripMenuItem.Name = "ViewComplianceByPoliciesToolStripMenuItem"
        Me.ViewComplianceByPoliciesToolStripMenuItem.Text = "View Compliance by Policies..."
        '
        'ViewComplianceByEmployeesToolStripMenuItem
        '
        Me.ViewComplianceByEmployeesToolStripMenuItem.Name = "ViewComplianceByEmployeesToolStripMenuItem"
        Me.ViewComplianceByEmployeesToolStripMenuItem.Text = "View Compliance by Employees..."
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        '
        'PublishThePolicyToolStripMenuItem
        '
        Me.PublishThePolicyToolStripMenuItem.Name = "PublishThePolicyToolStripMenuItem"
        Me.PublishThePolicyToolStripMenuItem.Text = "Publish the Policy..."
        '
        'BRADANORDashboardAuthenticationToolStripMenuItem
        '
        Me.BRADANORDashboardAuthenticationToolStripMenuItem.Name = "BRADANORDashboardAuthenticationToolStripMenuItem"
        Me.BRADANORDashboardAuthenticationToolStripMenuItem.Text = "BRADANOR Dashboard Authentication..."
        '
        'WebApprovalToolStripMenuItem
        '
        Me.WebApprovalToolStripMenuItem.Name = "WebApprovalToolStripMenuItem"
        Me.WebApprovalToolStripMenuItem.Text = "Web Approval..."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        '
        'SetPolicyRefToolStripMenuItem
        '
        Me.SetPolicyRefToolStripMenuItem.Name = "SetPolicyRefToolStripMenuItem"
        Me.SetPolicyRefToolStripMenuItem.Text = "Set Policy Ref..."
        '
        'SwapPolicyRefWhenMovingToolStripMenuItem
        '
        Me.SwapPolicyRefWhenMovingToolStripMenuItem.CheckOnClick = True
        Me.SwapPolicyRefWhenMovingToolStripMenuItem.Name = "SwapPolicyRefWhenMovingToolStripMenuItem"
        Me.SwapPolicyRefWhenMovingToolStripMenuItem.Text = "Swap Policy Ref When Moving"
        '
        'RemoveAllPoliciesToolStripMenuItem
        '
        Me.RemoveAllPoliciesToolStripMenuItem.Name = "RemoveAllPoliciesToolStripMenuItem"
        Me.RemoveAllPoliciesToolStripMenuItem.Text = "Remove All Policies..."
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        '
        'GenerateResourceRtfFilesToolStripMenuItem
        '
        Me.GenerateResourceRtfFilesToolStripMenuItem.Name = "GenerateResourceRtfFilesToolStripMenuItem"
        Me.GenerateResourceRtfFilesToolStripMenuItem.Text = "Generate Resource RTF Files..."
        '
        'UpdateResourceFolderToolStripMenuItem
        '
        Me.UpdateResourceFolderToolStripMenuItem.Name = "UpdateResourceFolderToolStripMenuItem"
        Me.UpdateResourceFolderToolStripMenuItem.Text = "Update Resource Folder..."
        '
        'MapResourceDirectoryToolStripMenuItem
        '
        Me.MapResourceDirectoryToolStripMenuItem.Name = "MapResourceDirectoryToolStripMenuItem"
        Me.MapResourceDirectoryToolStripMenuItem.Text = "Map Resource Directory..."
        '
        'ChangeAdminPasswordToolStripMenuItem
        '
        Me.ChangeAdminPasswordToolStripMenuItem.Name = "ChangeAdminPasswordToolStripMenuItem"
        Me.ChangeAdminPasswordToolStripMenuItem.Text = "Change Admin Password..."
        '
        'CustomiseAdminToolStripMenuItem
        '
        Me.CustomiseAdminToolStripMenuItem.Name = "CustomiseAdminToolStripMenuItem"
        Me.CustomiseAdminToolStripMenuItem.Text = "Customise Admin..."
        '
        'EmailBodyTextToolStripMenuItem
        '
        Me.EmailBodyTextToolStripMenuItem.Name = "EmailBodyTextToolStripMenuItem"
        Me.EmailBodyTextToolStripMenuItem.Text = "Email Body Text..."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        '
        'TreeViewBackgroundToolStripMenuItem
        '
        Me.TreeViewBackgroundToolStripMenuItem.Name = "TreeViewBackgroundToolStripMenuItem"
        Me.TreeViewBackgroundToolStripMenuItem.Text = "Tree View Background..."
        '
        'helpPdfToolStripMenuItem
        '
        Me.helpPdfToolStripMenuItem.Name = "helpPdfToolStripMenuItem"
        Me.helpPdfToolStripMenuItem.Text = "&Help..."
        '
        'UserGuideToolStripMenuItem
        '
        Me.UserGuideToolStripMenuItem.Name = "UserGuideToolStripMenuItem"
        Me.UserGuideToolStripMenuItem.Text = "&User Guide..."
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        '
        'ModificationHistoryToolStripMenuItem
        '
        Me.ModificationHistoryToolStripMenuItem.Name = "ModificationHistoryToolStripMenuItem"
        Me.ModificationHistoryToolStripMenuItem.Text = "Modification History..."
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for &Updates..."
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        '
        'ProductActivationToolStripMenuItem
        '
        Me.ProductActivationToolStripMenuItem.Name = "ProductActivationToolStripMenuItem"
        Me.ProductActivationToolStripMenuItem.Text = "Product &Activation..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator6, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator7, Me.HelpToolStripButton, Me.ToolStripSeparator8, Me.quickStartToolStripButton, Me.ToolStripLabel3, Me.compileHandbookToolStripButton, Me.ToolStripSeparator35, Me.goBackwardToolStripButton, Me.policyToolStripSplitButton, Me.goForwardToolStripButton, Me.ToolStripLabel6, Me.ToolStripSeparator36, Me.ToolStripLabel4, Me.styleListToolStripComboBox, Me.ToolStripLabel5, Me.ToolStripButtonPublish, Me.ToolStripLabel7, Me.authorModeToolStripButton, Me.ToolStripLabel8})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Text = "&New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Text = "&Save"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Text = "C&ut"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'quickStartToolStripButton
        '
        Me.quickStartToolStripButton.Name = "quickStartToolStripButton"
        Me.quickStartToolStripButton.Text = "Quick Start"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Text = " "
        '
        'compileHandbookToolStripButton
        '
        Me.compileHandbookToolStripButton.Name = "compileHandbookToolStripButton"
        Me.compileHandbookToolStripButton.Text = " Compile Handbook..."
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        '
        'goBackwardToolStripButton
        '
        Me.goBackwardToolStripButton.Name = "goBackwardToolStripButton"
        Me.goBackwardToolStripButton.Text = "Back"
        '
        'policyToolStripSplitButton
        '
        Me.policyToolStripSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewPolicyToolStripMenuItem2, Me.AddNewHeadingToolStripMenuItem2, Me.ToolStripSeparator34, Me.DeleteThePolicyToolStripMenuItem2, Me.DeleteTheHeadingToolStripMenuItem2, Me.ToolStripSeparator37, Me.MoveUpToolStripMenuItem2, Me.MoveDownToolStripMenuItem2, Me.ToolStripSeparator38, Me.RenameThePolicyToolStripMenuItem1, Me.ToolStripSeparator39, Me.CutToolStripMenuItem2, Me.PasteToolStripMenuItem2, Me.ToolStripSeparator45, Me.ResetThePolicyToolStripMenuItem2})
        Me.policyToolStripSplitButton.Name = "policyToolStripSplitButton"
        Me.policyToolStripSplitButton.Text = "Policy"
        '
        'AddNewPolicyToolStripMenuItem2
        '
        Me.AddNewPolicyToolStripMenuItem2.Name = "AddNewPolicyToolStripMenuItem2"
        Me.AddNewPolicyToolStripMenuItem2.Text = "Add New Policy"
        '
        'AddNewHeadingToolStripMenuItem2
        '
        Me.AddNewHeadingToolStripMenuItem2.Name = "AddNewHeadingToolStripMenuItem2"
        Me.AddNewHeadingToolStripMenuItem2.Text = "Add New Heading"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        '
        'DeleteThePolicyToolStripMenuItem2
        '
        Me.DeleteThePolicyToolStripMenuItem2.Name = "DeleteThePolicyToolStripMenuItem2"
        Me.DeleteThePolicyToolStripMenuItem2.Text = "Delete the Policy"
        '
        'DeleteTheHeadingToolStripMenuItem2
        '
        Me.DeleteTheHeadingToolStripMenuItem2.Name = "DeleteTheHeadingToolStripMenuItem2"
        Me.DeleteTheHeadingToolStripMenuItem2.Text = "Delete the Heading"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        '
        'MoveUpToolStripMenuItem2
        '
        Me.MoveUpToolStripMenuItem2.Name = "MoveUpToolStripMenuItem2"
        Me.MoveUpToolStripMenuItem2.Text = "Move &Up"
        '
        'MoveDownToolStripMenuItem2
        '
        Me.MoveDownToolStripMenuItem2.Name = "MoveDownToolStripMenuItem2"
        Me.MoveDownToolStripMenuItem2.Text = "Move &Down"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        '
        'RenameThePolicyToolStripMenuItem1
        '
        Me.RenameThePolicyToolStripMenuItem1.Name = "RenameThePolicyToolStripMenuItem1"
        Me.RenameThePolicyToolStripMenuItem1.Text = "Rename the Policy"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        '
        'CutToolStripMenuItem2
        '
        Me.CutToolStripMenuItem2.Name = "CutToolStripMenuItem2"
        Me.CutToolStripMenuItem2.Text = "Cu&t"
        '
        'PasteToolStripMenuItem2
        '
        Me.PasteToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeforeToolStripMenuItem2, Me.AfterToolStripMenuItem2, Me.ToolStripSeparator40, Me.AsChildToolStripMenuItem2})
        Me.PasteToolStripMenuItem2.Name = "PasteToolStripMenuItem2"
        Me.PasteToolStripMenuItem2.Text = "&Paste"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        '
        'ResetThePolicyToolStripMenuItem2
        '
        Me.ResetThePolicyToolStripMenuItem2.Name = "ResetThePolicyToolStripMenuItem2"
        Me.ResetThePolicyToolStripMenuItem2.Text = "Reset the Policy..."
        '
        'BeforeToolStripMenuItem2
        '
        Me.BeforeToolStripMenuItem2.Name = "BeforeToolStripMenuItem2"
        Me.BeforeToolStripMenuItem2.Text = "&Before"
        '
        'AfterToolStripMenuItem2
        '
        Me.AfterToolStripMenuItem2.Name = "AfterToolStripMenuItem2"
        Me.AfterToolStripMenuItem2.Text = "&After"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        '
        'AsChildToolStripMenuItem2
        '
        Me.AsChildToolStripMenuItem2.Name = "AsChildToolStripMenuItem2"
        Me.AsChildToolStripMenuItem2.Text = "As &Child"
        '
        'goForwardToolStripButton
        '
        Me.goForwardToolStripButton.Name = "goForwardToolStripButton"
        Me.goForwardToolStripButton.Text = "Forward"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Text = " "
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Text = "Page Style:"
        '
        'styleListToolStripComboBox
        '
        Me.styleListToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.styleListToolStripComboBox.Name = "styleListToolStripComboBox"
        Me.styleListToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Text = " "
        '
        'ToolStripButtonPublish
        '
        Me.ToolStripButtonPublish.Name = "ToolStripButtonPublish"
        Me.ToolStripButtonPublish.Text = "Publish"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Text = " "
        '
        'authorModeToolStripButton
        '
        Me.authorModeToolStripButton.Name = "authorModeToolStripButton"
        Me.authorModeToolStripButton.Text = "Author Mode"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Text = " "
        '
        'ToolStrip5
        '
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StyleToolStripComboBox, Me.FontToolStripComboBox, Me.SizeToolStripComboBox, Me.BoldToolStripButton, Me.ItalicToolStripButton, Me.UnderlineToolStripButton, Me.ToolStripSeparator29, Me.LeftToolStripButton, Me.CenterToolStripButton, Me.RightToolStripButton, Me.JustifyToolStripButton, Me.ToolStripSeparator30, Me.NumberingToolStripButton, Me.BulletsToolStripButton, Me.DecIndentToolStripButton, Me.IncIndentToolStripButton, Me.ToolStripSeparator31, Me.ZoomToolStripComboBox, Me.ToolStripBtnParagraph})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 49)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip5.TabIndex = 2
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'StyleToolStripComboBox
        '
        Me.StyleToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StyleToolStripComboBox.Name = "StyleToolStripComboBox"
        Me.StyleToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        '
        'FontToolStripComboBox
        '
        Me.FontToolStripComboBox.Name = "FontToolStripComboBox"
        Me.FontToolStripComboBox.Size = New System.Drawing.Size(150, 25)
        '
        'SizeToolStripComboBox
        '
        Me.SizeToolStripComboBox.Name = "SizeToolStripComboBox"
        Me.SizeToolStripComboBox.Size = New System.Drawing.Size(50, 25)
        '
        'BoldToolStripButton
        '
        Me.BoldToolStripButton.Name = "BoldToolStripButton"
        Me.BoldToolStripButton.Text = "B"
        Me.BoldToolStripButton.ToolTipText = "Bold"
        '
        'ItalicToolStripButton
        '
        Me.ItalicToolStripButton.Name = "ItalicToolStripButton"
        Me.ItalicToolStripButton.Text = "I"
        Me.ItalicToolStripButton.ToolTipText = "Italic"
        '
        'UnderlineToolStripButton
        '
        Me.UnderlineToolStripButton.Name = "UnderlineToolStripButton"
        Me.UnderlineToolStripButton.Text = "U"
        Me.UnderlineToolStripButton.ToolTipText = "Underline"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        '
        'LeftToolStripButton
        '
        Me.LeftToolStripButton.Name = "LeftToolStripButton"
        Me.LeftToolStripButton.Text = "Left"
        '
        'CenterToolStripButton
        '
        Me.CenterToolStripButton.Name = "CenterToolStripButton"
        Me.CenterToolStripButton.Text = "Center"
        '
        'RightToolStripButton
        '
        Me.RightToolStripButton.Name = "RightToolStripButton"
        Me.RightToolStripButton.Text = "Right"
        '
        'JustifyToolStripButton
        '
        Me.JustifyToolStripButton.Name = "JustifyToolStripButton"
        Me.JustifyToolStripButton.Text = "Justify"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        '
        'NumberingToolStripButton
        '
        Me.NumberingToolStripButton.Name = "NumberingToolStripButton"
        Me.NumberingToolStripButton.Text = "Numbering"
        '
        'BulletsToolStripButton
        '
        Me.BulletsToolStripButton.Name = "BulletsToolStripButton"
        Me.BulletsToolStripButton.Text = "Bullets"
        '
        'DecIndentToolStripButton
        '
        Me.DecIndentToolStripButton.Name = "DecIndentToolStripButton"
        Me.DecIndentToolStripButton.Text = "Outdent"
        Me.DecIndentToolStripButton.ToolTipText = "Decrease Indent"
        '
        'IncIndentToolStripButton
        '
        Me.IncIndentToolStripButton.Name = "IncIndentToolStripButton"
        Me.IncIndentToolStripButton.Text = "Indent"
        Me.IncIndentToolStripButton.ToolTipText = "Increase Indent"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        '
        'ZoomToolStripComboBox
        '
        Me.ZoomToolStripComboBox.Name = "ZoomToolStripComboBox"
        Me.ZoomToolStripComboBox.Size = New System.Drawing.Size(60, 25)
        '
        'ToolStripBtnParagraph
        '
        Me.ToolStripBtnParagraph.Name = "ToolStripBtnParagraph"
        Me.ToolStripBtnParagraph.Text = "Paragraph"
        '
        'TmpPanel
        '
        Me.TmpPanel.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.TmpPanel.Controls.Add(Me.ProgressBarPanel)
        Me.TmpPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TmpPanel.Location = New System.Drawing.Point(0, 0)
        Me.TmpPanel.Name = "TmpPanel"
        Me.TmpPanel.Size = New System.Drawing.Size(1000, 604)
        Me.TmpPanel.TabIndex = 1
        '
        'ProgressBarPanel
        '
        Me.ProgressBarPanel.BackColor = System.Drawing.Color.White
        Me.ProgressBarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressBarPanel.Controls.Add(Me.ProgressBarLabel)
        Me.ProgressBarPanel.Location = New System.Drawing.Point(350, 277)
        Me.ProgressBarPanel.Name = "ProgressBarPanel"
        Me.ProgressBarPanel.Size = New System.Drawing.Size(300, 50)
        Me.ProgressBarPanel.TabIndex = 0
        '
        'ProgressBarLabel
        '
        Me.ProgressBarLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBarLabel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBarLabel.Name = "ProgressBarLabel"
        Me.ProgressBarLabel.Size = New System.Drawing.Size(100, 20)
        Me.ProgressBarLabel.TabIndex = 0
        Me.ProgressBarLabel.Text = "Opening the handbook, please wait..."
        Me.ProgressBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(1000, 604)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage4, Me.TabPage7})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(1000, 604)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Home"
        Me.TabPage1.ToolTip = "Page"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.newOpenPictureBox)
        Me.GroupBox1.Controls.Add(Me.policyTreePictureBox)
        Me.GroupBox1.Controls.Add(Me.reportsPictureBox)
        Me.GroupBox1.Controls.Add(Me.resourceLibraryPictureBox)
        Me.GroupBox1.Controls.Add(Me.programOptionsPictureBox)
        Me.GroupBox1.Controls.Add(Me.terminologyPictureBox)
        Me.GroupBox1.Location = New System.Drawing.Point(250, 137)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(500, 330)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Quick Start"
        '
        'newOpenPictureBox
        '
        Me.newOpenPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.newOpenPictureBox.Location = New System.Drawing.Point(13, 25)
        Me.newOpenPictureBox.Name = "newOpenPictureBox"
        Me.newOpenPictureBox.Size = New System.Drawing.Size(150, 140)
        Me.newOpenPictureBox.TabIndex = 0
        Me.newOpenPictureBox.TabStop = False
        '
        'policyTreePictureBox
        '
        Me.policyTreePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.policyTreePictureBox.Location = New System.Drawing.Point(175, 25)
        Me.policyTreePictureBox.Name = "policyTreePictureBox"
        Me.policyTreePictureBox.Size = New System.Drawing.Size(150, 140)
        Me.policyTreePictureBox.TabIndex = 1
        Me.policyTreePictureBox.TabStop = False
        '
        'reportsPictureBox
        '
        Me.reportsPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.reportsPictureBox.Location = New System.Drawing.Point(337, 25)
        Me.reportsPictureBox.Name = "reportsPictureBox"
        Me.reportsPictureBox.Size = New System.Drawing.Size(150, 140)
        Me.reportsPictureBox.TabIndex = 2
        Me.reportsPictureBox.TabStop = False
        '
        'resourceLibraryPictureBox
        '
        Me.resourceLibraryPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.resourceLibraryPictureBox.Location = New System.Drawing.Point(13, 175)
        Me.resourceLibraryPictureBox.Name = "resourceLibraryPictureBox"
        Me.resourceLibraryPictureBox.Size = New System.Drawing.Size(150, 140)
        Me.resourceLibraryPictureBox.TabIndex = 3
        Me.resourceLibraryPictureBox.TabStop = False
        '
        'programOptionsPictureBox
        '
        Me.programOptionsPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.programOptionsPictureBox.Location = New System.Drawing.Point(175, 175)
        Me.programOptionsPictureBox.Name = "programOptionsPictureBox"
        Me.programOptionsPictureBox.Size = New System.Drawing.Size(150, 140)
        Me.programOptionsPictureBox.TabIndex = 4
        Me.programOptionsPictureBox.TabStop = False
        '
        'terminologyPictureBox
        '
        Me.terminologyPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.terminologyPictureBox.Location = New System.Drawing.Point(337, 175)
        Me.terminologyPictureBox.Name = "terminologyPictureBox"
        Me.terminologyPictureBox.Size = New System.Drawing.Size(150, 140)
        Me.terminologyPictureBox.TabIndex = 5
        Me.terminologyPictureBox.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer1)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(1000, 604)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Handbook"
        Me.TabPage2.ToolTip = "Page"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 604)
        Me.SplitContainer1.SplitterDistance = 250
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TabControl4)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer4.Size = New System.Drawing.Size(250, 604)
        Me.SplitContainer4.SplitterDistance = 120
        Me.SplitContainer4.TabIndex = 0
        '
        'TabControl4
        '
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl4.Location = New System.Drawing.Point(0, 0)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.OfficeDockSides = False
        Me.TabControl4.PositionTop = True
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.ShowDropSelect = False
        Me.TabControl4.Size = New System.Drawing.Size(250, 120)
        Me.TabControl4.TabIndex = 0
        Me.TabControl4.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage8, Me.TabPage9})
        Me.TabControl4.TextTips = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.TableLayoutPanel6)
        Me.TabPage8.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Location = New System.Drawing.Point(0, 0)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage8.Selected = False
        Me.TabPage8.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Size = New System.Drawing.Size(250, 120)
        Me.TabPage8.TabIndex = 4
        Me.TabPage8.Title = "Arrange By"
        Me.TabPage8.ToolTip = "Page"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanel8, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.arrangeByComboBox, 0, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 3
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(250, 120)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.ButtonWithStyle1, 1, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(244, 24)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Arrange By"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonWithStyle1
        '
        Me.ButtonWithStyle1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonWithStyle1.Location = New System.Drawing.Point(0, 0)
        Me.ButtonWithStyle1.Name = "ButtonWithStyle1"
        Me.ButtonWithStyle1.Size = New System.Drawing.Size(20, 20)
        Me.ButtonWithStyle1.TabIndex = 1
        Me.ButtonWithStyle1.Text = "X"
        '
        'arrangeByComboBox
        '
        Me.arrangeByComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.arrangeByComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.arrangeByComboBox.FormattingEnabled = True
        Me.arrangeByComboBox.Location = New System.Drawing.Point(0, 0)
        Me.arrangeByComboBox.Name = "arrangeByComboBox"
        Me.arrangeByComboBox.Size = New System.Drawing.Size(100, 21)
        Me.arrangeByComboBox.TabIndex = 1
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPage9.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage9.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage9.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage9.Location = New System.Drawing.Point(0, 0)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage9.Selected = False
        Me.TabPage9.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage9.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage9.Size = New System.Drawing.Size(250, 120)
        Me.TabPage9.TabIndex = 4
        Me.TabPage9.Title = "Search"
        Me.TabPage9.ToolTip = "Page"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel9, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel7, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel10, 0, 3)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(250, 120)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel9.ColumnCount = 2
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.Label14, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.ButtonWithStyle2, 1, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel9.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(244, 24)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Search"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonWithStyle2
        '
        Me.ButtonWithStyle2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonWithStyle2.Location = New System.Drawing.Point(0, 0)
        Me.ButtonWithStyle2.Name = "ButtonWithStyle2"
        Me.ButtonWithStyle2.Size = New System.Drawing.Size(20, 20)
        Me.ButtonWithStyle2.TabIndex = 1
        Me.ButtonWithStyle2.Text = "X"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.searchWordTextBox, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.searchButton, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(244, 28)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'searchWordTextBox
        '
        Me.searchWordTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchWordTextBox.Location = New System.Drawing.Point(0, 0)
        Me.searchWordTextBox.Name = "searchWordTextBox"
        Me.searchWordTextBox.Size = New System.Drawing.Size(100, 20)
        Me.searchWordTextBox.TabIndex = 0
        '
        'searchButton
        '
        Me.searchButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchButton.Location = New System.Drawing.Point(0, 0)
        Me.searchButton.Margin = New System.Windows.Forms.Padding(1)
        Me.searchButton.Name = "searchButton"
        Me.searchButton.Size = New System.Drawing.Size(68, 26)
        Me.searchButton.TabIndex = 1
        Me.searchButton.Text = "Search"
        Me.searchButton.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label12, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.searchScopeComboBox, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(244, 28)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Look in:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'searchScopeComboBox
        '
        Me.searchScopeComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.searchScopeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.searchScopeComboBox.FormattingEnabled = True
        Me.searchScopeComboBox.Location = New System.Drawing.Point(0, 0)
        Me.searchScopeComboBox.Name = "searchScopeComboBox"
        Me.searchScopeComboBox.Size = New System.Drawing.Size(100, 21)
        Me.searchScopeComboBox.TabIndex = 1
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.btnReplace, 1, 0)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel10.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(244, 28)
        Me.TableLayoutPanel10.TabIndex = 3
        '
        'btnReplace
        '
        Me.btnReplace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnReplace.Location = New System.Drawing.Point(0, 0)
        Me.btnReplace.Margin = New System.Windows.Forms.Padding(1)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(88, 26)
        Me.btnReplace.TabIndex = 0
        Me.btnReplace.Text = "Replace..."
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 480)
        Me.Panel1.TabIndex = 0
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer5.Panel1Collapsed = True
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.Panel7)
        Me.SplitContainer5.Size = New System.Drawing.Size(250, 480)
        Me.SplitContainer5.SplitterDistance = 200
        Me.SplitContainer5.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.TreeControl3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(250, 200)
        Me.Panel2.TabIndex = 0
        '
        'TreeControl3
        '
        Me.TreeControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl3.FocusNode = Nothing
        Me.TreeControl3.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl3.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl3.Location = New System.Drawing.Point(0, 0)
        Me.TreeControl3.Name = "TreeControl3"
        Me.TreeControl3.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl3.SelectedNode = Nothing
        Me.TreeControl3.Size = New System.Drawing.Size(250, 200)
        Me.TreeControl3.TabIndex = 0
        Me.TreeControl3.Text = "TreeControl3"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.Controls.Add(Me.TreeControl1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(250, 480)
        Me.Panel7.TabIndex = 0
        '
        'TreeControl1
        '
        Me.TreeControl1.ContextMenuStrip = Me.policyTreeContextMenuStrip
        Me.TreeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.Location = New System.Drawing.Point(0, 0)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.Size = New System.Drawing.Size(250, 480)
        Me.TreeControl1.TabIndex = 0
        Me.TreeControl1.Text = "TreeControl1"
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(746, 604)
        Me.TabControl2.TabIndex = 0
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage3})
        Me.TabControl2.TextTips = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TmpBPanel)
        Me.TabPage3.Controls.Add(Me.SplitContainer2)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(0, 0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(746, 580)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Title = "Policy"
        Me.TabPage3.ToolTip = "Page"
        '
        'TmpBPanel
        '
        Me.TmpBPanel.BackColor = System.Drawing.Color.White
        Me.TmpBPanel.Location = New System.Drawing.Point(0, 0)
        Me.TmpBPanel.Name = "TmpBPanel"
        Me.TmpBPanel.Size = New System.Drawing.Size(746, 580)
        Me.TmpBPanel.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableLayoutPanel2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel6)
        Me.SplitContainer2.Size = New System.Drawing.Size(746, 580)
        Me.SplitContainer2.SplitterDistance = 172
        Me.SplitContainer2.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.policyTextBox, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.policyNoTextBox, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.createdByTextBox, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.creByEmpListButton, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.createdDateTextBox, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.modifiedByTextBox, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.modByEmpListButton, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.modifiedDateTextBox, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.approvedByTextBox, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.appByEmpListButton, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.statusComboBox, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.whomToApplyTextBox, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.whomToApplyButton, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.policyVersionTextBox, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.tagsTextBox, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.tagButton, 2, 5)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.SetColumnSpan(Me.policyTextBox, 2)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(746, 172)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Policy"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'policyTextBox
        '
        Me.policyTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.policyTextBox.Location = New System.Drawing.Point(0, 0)
        Me.policyTextBox.Name = "policyTextBox"
        Me.policyTextBox.ReadOnly = True
        Me.policyTextBox.Size = New System.Drawing.Size(100, 20)
        Me.policyTextBox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Policy Ref"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'policyNoTextBox
        '
        Me.policyNoTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.policyNoTextBox.Location = New System.Drawing.Point(0, 0)
        Me.policyNoTextBox.Name = "policyNoTextBox"
        Me.policyNoTextBox.Size = New System.Drawing.Size(100, 20)
        Me.policyNoTextBox.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Created by"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'createdByTextBox
        '
        Me.createdByTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.createdByTextBox.Location = New System.Drawing.Point(0, 0)
        Me.createdByTextBox.Name = "createdByTextBox"
        Me.createdByTextBox.ReadOnly = True
        Me.createdByTextBox.Size = New System.Drawing.Size(100, 20)
        Me.createdByTextBox.TabIndex = 3
        '
        'creByEmpListButton
        '
        Me.creByEmpListButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.creByEmpListButton.Location = New System.Drawing.Point(0, 0)
        Me.creByEmpListButton.Margin = New System.Windows.Forms.Padding(1)
        Me.creByEmpListButton.Name = "creByEmpListButton"
        Me.creByEmpListButton.Size = New System.Drawing.Size(24, 26)
        Me.creByEmpListButton.TabIndex = 4
        Me.creByEmpListButton.Text = "..."
        Me.creByEmpListButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Created date"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'createdDateTextBox
        '
        Me.createdDateTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.createdDateTextBox.Location = New System.Drawing.Point(0, 0)
        Me.createdDateTextBox.Name = "createdDateTextBox"
        Me.createdDateTextBox.ReadOnly = True
        Me.createdDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.createdDateTextBox.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Modified by"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'modifiedByTextBox
        '
        Me.modifiedByTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.modifiedByTextBox.Location = New System.Drawing.Point(0, 0)
        Me.modifiedByTextBox.Name = "modifiedByTextBox"
        Me.modifiedByTextBox.ReadOnly = True
        Me.modifiedByTextBox.Size = New System.Drawing.Size(100, 20)
        Me.modifiedByTextBox.TabIndex = 6
        '
        'modByEmpListButton
        '
        Me.modByEmpListButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.modByEmpListButton.Location = New System.Drawing.Point(0, 0)
        Me.modByEmpListButton.Margin = New System.Windows.Forms.Padding(1)
        Me.modByEmpListButton.Name = "modByEmpListButton"
        Me.modByEmpListButton.Size = New System.Drawing.Size(24, 26)
        Me.modByEmpListButton.TabIndex = 7
        Me.modByEmpListButton.Text = "..."
        Me.modByEmpListButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Modified date"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'modifiedDateTextBox
        '
        Me.modifiedDateTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.modifiedDateTextBox.Location = New System.Drawing.Point(0, 0)
        Me.modifiedDateTextBox.Name = "modifiedDateTextBox"
        Me.modifiedDateTextBox.ReadOnly = True
        Me.modifiedDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.modifiedDateTextBox.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Approved by"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'approvedByTextBox
        '
        Me.approvedByTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.approvedByTextBox.Location = New System.Drawing.Point(0, 0)
        Me.approvedByTextBox.Name = "approvedByTextBox"
        Me.approvedByTextBox.ReadOnly = True
        Me.approvedByTextBox.Size = New System.Drawing.Size(100, 20)
        Me.approvedByTextBox.TabIndex = 9
        '
        'appByEmpListButton
        '
        Me.appByEmpListButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.appByEmpListButton.Location = New System.Drawing.Point(0, 0)
        Me.appByEmpListButton.Margin = New System.Windows.Forms.Padding(1)
        Me.appByEmpListButton.Name = "appByEmpListButton"
        Me.appByEmpListButton.Size = New System.Drawing.Size(24, 26)
        Me.appByEmpListButton.TabIndex = 10
        Me.appByEmpListButton.Text = "..."
        Me.appByEmpListButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Status"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'statusComboBox
        '
        Me.statusComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.statusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.statusComboBox.FormattingEnabled = True
        Me.statusComboBox.Location = New System.Drawing.Point(0, 0)
        Me.statusComboBox.Name = "statusComboBox"
        Me.statusComboBox.Size = New System.Drawing.Size(100, 21)
        Me.statusComboBox.TabIndex = 11
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Whom to apply"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'whomToApplyTextBox
        '
        Me.whomToApplyTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.whomToApplyTextBox.Location = New System.Drawing.Point(0, 0)
        Me.whomToApplyTextBox.Name = "whomToApplyTextBox"
        Me.whomToApplyTextBox.ReadOnly = True
        Me.whomToApplyTextBox.Size = New System.Drawing.Size(100, 20)
        Me.whomToApplyTextBox.TabIndex = 12
        '
        'whomToApplyButton
        '
        Me.whomToApplyButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.whomToApplyButton.Location = New System.Drawing.Point(0, 0)
        Me.whomToApplyButton.Margin = New System.Windows.Forms.Padding(1)
        Me.whomToApplyButton.Name = "whomToApplyButton"
        Me.whomToApplyButton.Size = New System.Drawing.Size(24, 26)
        Me.whomToApplyButton.TabIndex = 13
        Me.whomToApplyButton.Text = "..."
        Me.whomToApplyButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Version"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'policyVersionTextBox
        '
        Me.policyVersionTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.policyVersionTextBox.Location = New System.Drawing.Point(0, 0)
        Me.policyVersionTextBox.Name = "policyVersionTextBox"
        Me.policyVersionTextBox.ReadOnly = True
        Me.policyVersionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.policyVersionTextBox.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Tags"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tagsTextBox
        '
        Me.tagsTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tagsTextBox.Location = New System.Drawing.Point(0, 0)
        Me.tagsTextBox.Name = "tagsTextBox"
        Me.tagsTextBox.ReadOnly = True
        Me.tagsTextBox.Size = New System.Drawing.Size(100, 20)
        Me.tagsTextBox.TabIndex = 15
        '
        'tagButton
        '
        Me.tagButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tagButton.Location = New System.Drawing.Point(0, 0)
        Me.tagButton.Margin = New System.Windows.Forms.Padding(1)
        Me.tagButton.Name = "tagButton"
        Me.tagButton.Size = New System.Drawing.Size(24, 26)
        Me.tagButton.TabIndex = 16
        Me.tagButton.Text = "..."
        Me.tagButton.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(746, 416)
        Me.Panel6.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.MPanel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(746, 416)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripButton, Me.ToolStripLabel1, Me.ExportHandbookToolStripButton, Me.ToolStripLabel2, Me.emailHandbookToolStripButton})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(746, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Text = "Close"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = " "
        '
        'ExportHandbookToolStripButton
        '
        Me.ExportHandbookToolStripButton.Name = "ExportHandbookToolStripButton"
        Me.ExportHandbookToolStripButton.Text = "Export Handbook..."
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = " "
        '
        'emailHandbookToolStripButton
        '
        Me.emailHandbookToolStripButton.Name = "emailHandbookToolStripButton"
        Me.emailHandbookToolStripButton.Text = "Email"
        '
        'MPanel
        '
        Me.MPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MPanel.Location = New System.Drawing.Point(0, 0)
        Me.MPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MPanel.Name = "MPanel"
        Me.MPanel.Size = New System.Drawing.Size(746, 416)
        Me.MPanel.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(746, 25)
        Me.Panel5.TabIndex = 2
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.applyItButton, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(746, 25)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The body text style of this policy has been modified."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'applyItButton
        '
        Me.applyItButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.applyItButton.Location = New System.Drawing.Point(0, 0)
        Me.applyItButton.Margin = New System.Windows.Forms.Padding(1)
        Me.applyItButton.Name = "applyItButton"
        Me.applyItButton.Size = New System.Drawing.Size(88, 26)
        Me.applyItButton.TabIndex = 1
        Me.applyItButton.Text = "Apply it"
        Me.applyItButton.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.SplitContainer3)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(0, 0)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(1000, 604)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Title = "Resources"
        Me.TabPage4.ToolTip = "Page"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel4)
        Me.SplitContainer3.Size = New System.Drawing.Size(1000, 604)
        Me.SplitContainer3.SplitterDistance = 250
        Me.SplitContainer3.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TreeControl2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(250, 604)
        Me.Panel3.TabIndex = 0
        '
        'TreeControl2
        '
        Me.TreeControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl2.FocusNode = Nothing
        Me.TreeControl2.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl2.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl2.Location = New System.Drawing.Point(0, 0)
        Me.TreeControl2.Name = "TreeControl2"
        Me.TreeControl2.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl2.SelectedNode = Nothing
        Me.TreeControl2.Size = New System.Drawing.Size(250, 604)
        Me.TreeControl2.TabIndex = 0
        Me.TreeControl2.Text = "TreeControl2"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TabControl3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(746, 604)
        Me.Panel4.TabIndex = 0
        '
        'TabControl3
        '
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl3.Location = New System.Drawing.Point(0, 0)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.OfficeDockSides = False
        Me.TabControl3.PositionTop = True
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.ShowDropSelect = False
        Me.TabControl3.Size = New System.Drawing.Size(746, 604)
        Me.TabControl3.TabIndex = 0
        Me.TabControl3.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage5, Me.TabPage6})
        Me.TabControl3.TextTips = True
        '
        'TabPage5
        '
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(0, 0)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(746, 604)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Title = "Document"
        Me.TabPage5.ToolTip = "Page"
        '
        'TabPage6
        '
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(0, 0)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.Selected = False
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(746, 604)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Title = "PDF"
        Me.TabPage6.ToolTip = "Page"
        '
        'TabPage7
        '
        Me.TabPage7.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Location = New System.Drawing.Point(0, 0)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage7.Selected = False
        Me.TabPage7.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Size = New System.Drawing.Size(1000, 604)
        Me.TabPage7.TabIndex = 7
        Me.TabPage7.Title = "Start"
        Me.TabPage7.ToolTip = "Page"
        '
        'policyTreeContextMenuStrip
        '
        Me.policyTreeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewHeadingToolStripMenuItem, Me.AddNewPolicyToolStripMenuItem, Me.ToolStripSeparator9, Me.DeleteTheHeadingToolStripMenuItem, Me.DeleteThePolicyToolStripMenuItem, Me.ToolStripSeparator10, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem, Me.ToolStripSeparator11, Me.RenameTheNodeToolStripMenuItem, Me.ToolStripSeparator12, Me.CutNodeToolStripMenuItem, Me.PasteNodeToolStripMenuItem, Me.ToolStripSeparator43, Me.ResetThePolicyToolStripMenuItem})
        Me.policyTreeContextMenuStrip.Name = "policyTreeContextMenuStrip"
        Me.policyTreeContextMenuStrip.Size = New System.Drawing.Size(180, 270)
        '
        'AddNewHeadingToolStripMenuItem
        '
        Me.AddNewHeadingToolStripMenuItem.Name = "AddNewHeadingToolStripMenuItem"
        Me.AddNewHeadingToolStripMenuItem.Text = "Add New Heading"
        '
        'AddNewPolicyToolStripMenuItem
        '
        Me.AddNewPolicyToolStripMenuItem.Name = "AddNewPolicyToolStripMenuItem"
        Me.AddNewPolicyToolStripMenuItem.Text = "Add New Policy"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'DeleteTheHeadingToolStripMenuItem
        '
        Me.DeleteTheHeadingToolStripMenuItem.Name = "DeleteTheHeadingToolStripMenuItem"
        Me.DeleteTheHeadingToolStripMenuItem.Text = "Delete the Heading"
        '
        'DeleteThePolicyToolStripMenuItem
        '
        Me.DeleteThePolicyToolStripMenuItem.Name = "DeleteThePolicyToolStripMenuItem"
        Me.DeleteThePolicyToolStripMenuItem.Text = "Delete the Policy"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Text = "Move &Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Text = "Move &Down"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'RenameTheNodeToolStripMenuItem
        '
        Me.RenameTheNodeToolStripMenuItem.Name = "RenameTheNodeToolStripMenuItem"
        Me.RenameTheNodeToolStripMenuItem.Text = "Rename the Node"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        '
        'CutNodeToolStripMenuItem
        '
        Me.CutNodeToolStripMenuItem.Name = "CutNodeToolStripMenuItem"
        Me.CutNodeToolStripMenuItem.Text = "Cu&t"
        '
        'PasteNodeToolStripMenuItem
        '
        Me.PasteNodeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeforeToolStripMenuItem, Me.AfterToolStripMenuItem, Me.ToolStripSeparator15, Me.AsChildToolStripMenuItem})
        Me.PasteNodeToolStripMenuItem.Name = "PasteNodeToolStripMenuItem"
        Me.PasteNodeToolStripMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        '
        'ResetThePolicyToolStripMenuItem
        '
        Me.ResetThePolicyToolStripMenuItem.Name = "ResetThePolicyToolStripMenuItem"
        Me.ResetThePolicyToolStripMenuItem.Text = "Reset the Policy..."
        '
        'BeforeToolStripMenuItem
        '
        Me.BeforeToolStripMenuItem.Name = "BeforeToolStripMenuItem"
        Me.BeforeToolStripMenuItem.Text = "&Before"
        '
        'AfterToolStripMenuItem
        '
        Me.AfterToolStripMenuItem.Name = "AfterToolStripMenuItem"
        Me.AfterToolStripMenuItem.Text = "&After"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        '
        'AsChildToolStripMenuItem
        '
        Me.AsChildToolStripMenuItem.Name = "AsChildToolStripMenuItem"
        Me.AsChildToolStripMenuItem.Text = "As &Child"
        '
        'Tern1ContextMenuStrip
        '
        Me.Tern1ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoContextMenuItem, Me.RedoContextMenuItem, Me.ToolStripSeparator21, Me.CutContextMenuItem, Me.CopyContextMenuItem, Me.PasteContextMenuItem, Me.ToolStripSeparator23, Me.UpdateFieldToolStripMenuItem, Me.ToolStripSeparator24, Me.FontContextMenuItem, Me.ParagraphContextMenuItem, Me.NumberingContextMenuItem, Me.BulletsContextMenuItem, Me.ToolStripSeparator25, Me.SelectAllContextMenuItem})
        Me.Tern1ContextMenuStrip.Name = "Tern1ContextMenuStrip"
        Me.Tern1ContextMenuStrip.Size = New System.Drawing.Size(150, 270)
        '
        'UndoContextMenuItem
        '
        Me.UndoContextMenuItem.Name = "UndoContextMenuItem"
        Me.UndoContextMenuItem.Text = "Undo"
        '
        'RedoContextMenuItem
        '
        Me.RedoContextMenuItem.Name = "RedoContextMenuItem"
        Me.RedoContextMenuItem.Text = "Redo"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        '
        'CutContextMenuItem
        '
        Me.CutContextMenuItem.Name = "CutContextMenuItem"
        Me.CutContextMenuItem.Text = "Cut"
        '
        'CopyContextMenuItem
        '
        Me.CopyContextMenuItem.Name = "CopyContextMenuItem"
        Me.CopyContextMenuItem.Text = "Copy"
        '
        'PasteContextMenuItem
        '
        Me.PasteContextMenuItem.Name = "PasteContextMenuItem"
        Me.PasteContextMenuItem.Text = "Paste"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        '
        'UpdateFieldToolStripMenuItem
        '
        Me.UpdateFieldToolStripMenuItem.Name = "UpdateFieldToolStripMenuItem"
        Me.UpdateFieldToolStripMenuItem.Text = "Update Field"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        '
        'FontContextMenuItem
        '
        Me.FontContextMenuItem.Name = "FontContextMenuItem"
        Me.FontContextMenuItem.Text = "Font..."
        '
        'ParagraphContextMenuItem
        '
        Me.ParagraphContextMenuItem.Name = "ParagraphContextMenuItem"
        Me.ParagraphContextMenuItem.Text = "Paragraph..."
        '
        'NumberingContextMenuItem
        '
        Me.NumberingContextMenuItem.Name = "NumberingContextMenuItem"
        Me.NumberingContextMenuItem.Text = "Numbering"
        '
        'BulletsContextMenuItem
        '
        Me.BulletsContextMenuItem.Name = "BulletsContextMenuItem"
        Me.BulletsContextMenuItem.Text = "Bullets"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        '
        'SelectAllContextMenuItem
        '
        Me.SelectAllContextMenuItem.Name = "SelectAllContextMenuItem"
        Me.SelectAllContextMenuItem.Text = "Select All"
        '
        'TabbedGroups1
        '
        Me.TabbedGroups1.Location = New System.Drawing.Point(0, 0)
        Me.TabbedGroups1.Name = "TabbedGroups1"
        Me.TabbedGroups1.Size = New System.Drawing.Size(150, 600)
        Me.TabbedGroups1.TabIndex = 0
        '
        'imageList
        '
        Me.imageList.ImageStream = CType(resources.GetObject("imageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Policies Manual"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.TmpPanel.ResumeLayout(False)
        Me.ProgressBarPanel.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.newOpenPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.policyTreePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.reportsPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.resourceLibraryPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.programOptionsPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.terminologyPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.policyTreeContextMenuStrip.ResumeLayout(False)
        Me.Tern1ContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
