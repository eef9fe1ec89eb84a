Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Policies_Manual_DotNET.SubSystems.TE
Imports Policies_Manual_DotNET.SubSystems.Rep
Imports Microsoft.Office.Interop
Imports BRADANOR_Product_Activation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MapEmployeeDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents authorModeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CustomiseAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateResourceRtfFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetThePolicyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetThePolicyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetThePolicyToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapResourceDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeAdminPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebAddressLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditHyperlinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SwapPolicyRefWhenMovingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetPolicyRefToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificationHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents PublishThePolicyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonPublish As System.Windows.Forms.ToolStripButton
    Friend WithEvents BRADANORDashboardAuthenticationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebApprovalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBtnParagraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateResourceFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    '================================================================
    '                    Private Member Variables 
    '================================================================
#Region "Private member variables"

    ' ----------- Production License variables ------------

    ''' <summary>
    ''' _filePathArg starts as Nothing, as every String field does. Code reading it should treat
    ''' Nothing and an empty string alike, for example with String.IsNullOrEmpty.
    ''' </summary>
    Private _filePathArg As String  ' for command line argument

    ''' <summary>
    ''' _pForm is typed only as Form, so it can hold any form subclass. Members peculiar to that
    ''' subclass need a cast such as TryCast, with a Nothing check, before use.
    ''' </summary>
    Private _pForm As Form
    ''' <summary>
    ''' Boolean fields start False, so _isFirstEntryEver reads False until code sets it.
    ''' </summary>
    Private _isFirstEntryEver As Boolean

    ''' <summary>
    ''' _newOpenForm is not WithEvents, so no Handles clause can bind to its events. Subscribing
    ''' takes AddHandler, and each AddHandler needs a matching RemoveHandler so the handler does not
    ''' outlive the form.
    ''' </summary>
    Private _newOpenForm As frmNewOpen

    ' maintains the PM Title 
    Private _prodTitle As String

    '------ PMFile -------
    Private _pmFile As PMFile
    ' --------- Docking Manager ----------
    Private _dockingManager As Crownwood.DotNetMagic.Docking.DockingManager

    ' ---------- Button Panels ---------
    Private _bk_ForeColorOfTitleBar As Color
    Private _curOpenOutlookBar As OutlookBar
    ''' <summary>
    ''' These four fields hold references to ButtonWithStyle controls, not copies. Two of them may
    ''' point at the same control at once, and any may still be Nothing before its first assignment.
    ''' Comparisons between them use Is, not =.
    ''' </summary>
    Private _newClickedButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private _curButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private _prevButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private _nextButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle

    ' ----------- Policy Tree ---------------
    Private _policyTree As PolicyTree

    ' ----------- TernWin ------------
    Private _ternWin As TernWin

    '------------- MainForm Activate event ------
    Private _isMainWinActivated As Boolean

    ' ------------ PMFont and Paragraph Properties Variables -------
    Private _curFontID As Integer

    ' The following are used temporarily for undoing 
    ' and redoing properties in the terminologies

    Private _textColor As Color
    ''' <summary>
    ''' Color is a structure whose default is Color.Empty, not black. _textColor and _textBkColor
    ''' hold Color.Empty until set, and IsEmpty tells that state apart from a real colour.
    ''' </summary>
    Private _textBkColor As Color
    ''' <summary>
    ''' The four spacing fields start at 0 and are whole numbers. A 0 read back cannot show whether
    ''' a value was ever stored, and no fractional spacing can be kept in them.
    ''' </summary>
    Private _spaceBefore As Integer
    Private _spaceAfter As Integer
    Private _spaceBetween As Integer ' spacing between paragraphs
    Private _lineSpacing As Integer ' spacing between lines



    ' rep Gen In Progress
    Private _isRepGenInProgress As Boolean

    ' ------ Terminologies and their Player -------
    ''' <summary>
    ''' _tempTern is not WithEvents, so events it raises reach no Handles-bound handler unless code
    ''' subscribes with AddHandler.
    ''' </summary>
    Private _tempTern As SubSystems.TE.Tern

    ' ------------- font panel ---------------
    Private _doFontComboBoxTextUpdate As Boolean
    ''' <summary>
    ''' _prevFontComboSelIndex starts at 0, which as a SelectedIndex selects the first item, whereas
    ''' a ComboBox uses -1 for no selection. Restoring from this field before any value is stored
    ''' selects the first font in the list.
    ''' </summary>
    Private _prevFontComboSelIndex As Integer  ' used for restoring to original when font name box does not have that font name

    Private _fontExists As Boolean


    ' --------- PM File Opened --------------
    Private _isPMFileOpened As Boolean

    '--------- Status --------------
    Private _status As Status

    ' ------------- Current Page Style ------------
    Private _curPageStyle As String

    ' ----------- Web Browser ------------------
    Private _webBrowser1 As Windows.Forms.WebBrowser

    ' ----------- Program Messages -------------
    Private _progMsg As ProgramMessages


    ' ------- protected text selected ---------
    Private _isProtectedTextSelected As Boolean

    ' --------- What to Email ---------------
    Private _whatToEmailArr As ArrayList ' for storing the notification message
    ''' <summary>
    ''' _whatToEmailArr and _whomToEmailArr are Nothing until created with New, so calling Add on
    ''' either one first throws NullReferenceException. ArrayList stores Object, so each read needs
    ''' a cast. Nothing in these declarations ties an entry in one list to an entry in the other, so
    ''' any pairing depends on code keeping them in the same order.
    ''' </summary>
    Private _whomToEmailArr As ArrayList ' for storing email addresses of people to who are to be notified

    ' ------- These two are for testing screen resolution and applying BarWidth and ButtonWidth and ButtonHeight
    ' Do not delete them


    ' ------------ Online Update --------

    ' ------- View Compliance By Employee ------
    Private _viewCompliance As ViewComplianceForm

    ' ----------- Searching ----------
    Private _searchArrangeByState As SearchArrangeByState
#End Region


End Class
