' Declares part of the MainForm partial class: the DotNetMagic form it inherits from, plus
' WithEvents fields for tab pages, a split container, two context menus with their items, format
' menu items, dialogs, an image list and a timer. No objects are created or configured in these
' declarations. Because every field is WithEvents, any method in the class with a Handles clause
' naming a field is wired up when an object is assigned to that field, and rewired when the field
' is reassigned.
Partial Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents quickStartToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Private, unlike the Friend fields around it, so only code inside MainForm can reach the
    ''' image list; other types in the assembly can reach the Friend fields.
    ''' </summary>
    Private WithEvents imageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The menu items declared after this strip are separate fields; being declared next to it does
    ''' not add them to the strip.
    ''' </summary>
    Friend WithEvents policyTreeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewHeadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewPolicyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteTheHeadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteThePolicyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like the strip above, this field is only declared here, and nothing in this declaration
    ''' decides which of the following items it holds.
    ''' </summary>
    Friend WithEvents Tern1ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpdateFieldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FontContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParagraphContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberingContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BulletsContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Font, Paragraph, Numbering and Bullets items below are separate objects from the
    ''' same-named context menu items above, so a handler that should respond to both must name both
    ''' in its Handles clause.
    ''' </summary>
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParagraphToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BulletsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly; it raises nothing until it is enabled or started.
    ''' </summary>
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameTheNodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CutNodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteNodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BeforeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel

End Class
