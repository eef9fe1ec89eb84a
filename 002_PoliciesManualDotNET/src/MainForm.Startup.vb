Imports System.IO
Imports BRADANOR_Product_Activation
Imports Microsoft.Office.Interop
Imports SubSystems.TE
Imports Policies_Manual_DotNET.clsCommonMod
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Controls

Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region " Variable Declarations "

    ''' <summary>
    ''' Base sizes at 96 DPI for the docked "Menu" content. InitTabbedGroups scales the width by
    ''' GCurDpi but leaves the floating height unscaled.
    ''' </summary>
    Private _radBarWidth As Integer = 150
    Private _radBarHeight As Integer = 600

#End Region

#Region " Access Properties "

    ''' <summary>
    ''' Returns the docking content that wraps TabbedGroups1. It is Nothing until the constructor
    ''' has run InitTabbedGroups.
    ''' </summary>
    Public ReadOnly Property C() As Content
        Get
            Return _c
        End Get
    End Property

    Public ReadOnly Property DockingManager() As DockingManager
        Get
            Return _dockingManager
        End Get
    End Property

    Public ReadOnly Property TempTern() As Tern
        Get
            Return _tempTern
        End Get
    End Property

    Public ReadOnly Property TernWin() As TernWin
        Get
            Return _ternWin
        End Get
    End Property

    Public ReadOnly Property PMFile() As PMFile
        Get
            Return _pmFile
        End Get
    End Property

    Public ReadOnly Property ProdTitle() As String
        Get
            Return _prodTitle
        End Get
    End Property

    Public Property IsFirstEntryEver() As Boolean
        Get
            Return _isFirstEntryEver
        End Get
        Set(ByVal value As Boolean)
            _isFirstEntryEver = value
        End Set
    End Property

    ''' <summary>
    ''' Created in the constructor, so it is already available when MainForm_Load checks the
    ''' licensed edition.
    ''' </summary>
    Public ReadOnly Property ActivationInst() As clsActivation
        Get
            Return _activationInst
        End Get
    End Property

    Public WriteOnly Property FilePathArg() As String
        Set(ByVal value As String)
            _filePathArg = value
        End Set
    End Property

    Public WriteOnly Property pForm() As Form
        Set(ByVal value As Form)
            _pForm = value
        End Set
    End Property

    Public ReadOnly Property ImagList1() As System.Windows.Forms.ImageList
        Get
            Return imageList
        End Get
    End Property

    Public ReadOnly Property PolicyTree As PolicyTree
        Get
            Return _policyTree
        End Get
    End Property

#End Region

#Region " Main Form Procedures "

    ''' <summary>
    ''' Records that the window has been activated at least once.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me._isMainWinActivated = True
    End Sub

    ''' <summary>
    ''' Runs after closing is final. It removes the shared PdfHtmPath file, then hands shutdown to
    ''' the splash form. If pForm was never set to a SplashScreen, the cast or the ExitProgram call
    ''' throws.
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'kill this file because sometimes a new instance would read this, while the old instance is setting up a new url (from the Docking control) => will hang the computer sometimes
        If File.Exists(Resources.PdfHtmPath) Then
            File.Delete(Resources.PdfHtmPath)
        End If

        Dim startForm As SplashScreen = DirectCast(_pForm, SplashScreen)
        startForm.ExitProgram()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the tree node being edited only when a policy file and its tree both exist. The
        ' closing arguments are passed along with the call.
        If Not _pmFile Is Nothing AndAlso Not _policyTree Is Nothing Then _policyTree.SaveCurrentTreeNode(False, e)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The evaluation build hides activation and update checking along with their
            ' separators.
            If IsDemoVersion Then
                toolStripSeparator5.Visible = False
                ProductActivationToolStripMenuItem.Visible = False

                ToolStripSeparator41.Visible = False
                CheckForUpdatesToolStripMenuItem.Visible = False
            End If

            'hide temporarily the custom role for admin because once the admin user password is changed
            CustomiseAdminToolStripMenuItem.Visible = False

            ' The author-mode button appears only when an AuthorMode.txt file sits in the
            ' program's startup folder.
            If System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "AuthorMode.txt")) Then
                Me.authorModeToolStripButton.Visible = True
            Else
                Me.authorModeToolStripButton.Visible = False
            End If

            ' Scales the designer's splitter position from 96 DPI to the current DPI. For example,
            ' 200 at 144 DPI becomes 200 × 1.5 = 300.
            SplitContainer2.SplitterDistance = SplitContainer2.SplitterDistance * (GCurDpi / 96)
            ' At 144 DPI this gives 90 × 1.5 + 30 = 165. At 96 DPI it gives 120.
            SplitContainer4.SplitterDistance = 90 * (GCurDpi / 96) + 30          '90 for toolstrip height plus 6x5 = 30 for spacing
            'created by toolstrip control for hovering, dropdown etc. i.e. > /\ x

            Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\Icons\" & ProdMainIconFName)

            ' "Evaluation" is appended to the title only in the demo build; Me.Text shows the same
            ' string.
            _prodTitle = My.Application.Info.Title & If(IsDemoVersion, " Evaluation", "")

            Me.Text = _prodTitle
            _isPMFileOpened = False

            ' Assumes TabControl1 has at least four pages; its tabs are hidden, so the index alone
            ' decides which page shows.
            TabControl1.SelectedIndex = 3

            ' Menus start disabled because no policy file is open yet (_isPMFileOpened was just
            ' cleared).
            DisableMenusAndToolBarButtons()

            TabControl2.Dock = DockStyle.Fill
            createdByTextBox.ReadOnly = True
            modifiedByTextBox.ReadOnly = True
            approvedByTextBox.ReadOnly = True

            TmpBPanel.Dock = DockStyle.Fill
            TmpBPanel.Visible = False

            TabPage2.BackColor = Color.FromArgb(191, 219, 255)
            TabPage3.BackColor = Color.FromArgb(191, 219, 255)
            TabPage4.BackColor = Color.FromArgb(191, 219, 255)
            applyItButton.BackColor = Color.FromArgb(191, 219, 255)


            SplitContainer4.Panel1Collapsed = True

            TabControl4.HideTabsMode = HideTabsModes.HideAlways

            TableLayoutPanel8.BackColor = Color.FromArgb(191, 219, 255)
            ButtonWithStyle1.BackColor = Color.FromArgb(191, 219, 255)

            TableLayoutPanel9.BackColor = Color.FromArgb(191, 219, 255)
            ButtonWithStyle2.BackColor = Color.FromArgb(191, 219, 255)

            ' These calls build the tree styles, the editor controls and the browser page before
            ' the first timer tick. StartProgram and the policy file work that follows rely on
            ' them being in place.
            InitTreeControl3()
            InitTreeControl1()
            InitTern()
            InitWebBrowserControl()

            ' A spare editor instance that is not placed on the form; other code reaches it
            ' through TempTern.
            _tempTern = New Tern

            MenuStrip1.Location = New Point(0, 0)
            ToolStrip1.Location = New Point(0, 24)

            'this handles only for consultant + author mode (re-dimension the language terminology)
            If (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), ActivationInst.MyProdInfo.CurProdEdition), "Consultant", True) = 0) Or
               (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), ActivationInst.MyProdInfo.CurProdEdition), "ConsultantAuthor", True) = 0) Then
                MapEmployeeDatabaseToolStripMenuItem.Visible = True
                ChangeAdminPasswordToolStripMenuItem.Visible = True
            Else
                MapEmployeeDatabaseToolStripMenuItem.Visible = False
                ChangeAdminPasswordToolStripMenuItem.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MainForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Enabled even when loading fails, so the activation and startup sequence in
            ' Timer1_Tick always runs. It runs from the message loop after Load has returned.
            Timer1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo from the "Singular" column of Status.StatusDataTable in row order. It must
    ''' run after Status.Initialize, as KickOffMainProgram does.
    ''' </summary>
    Private Sub InitStatusComboBox()
        statusComboBox.Items.Clear()

        For i As Integer = 0 To Status.StatusDataTable.Rows.Count - 1
            statusComboBox.Items.Add(Status.StatusDataTable.Rows(i)("Singular").ToString)
        Next
    End Sub

    ''' <summary>
    ''' TernWin gets a reference to this form and builds its toolbar before either editor is
    ''' initialised. Only _tern1 is docked into MPanel.
    ''' </summary>
    Private Sub InitTern()
        _ternWin = New TernWin()
        _ternWin.MainForm = Me

        _ternWin.InitTernToolBar()

        _tern1 = New Tern()

        _ternWin.InitTern1(_tern1)
        MPanel.Controls.Add(_tern1)

        _tern2 = New Tern()
        _ternWin.InitTern2(_tern2)
    End Sub

    ''' <summary>
    ''' The browser fills TabPage6 and is created once per form.
    ''' </summary>
    Private Sub InitWebBrowserControl()
        _webBrowser1 = New WebBrowser

        _webBrowser1.Dock = DockStyle.Fill
        TabPage6.Controls.Add(_webBrowser1)
    End Sub

    ''' <summary>
    ''' When the INI flag is off, img stays Nothing, which clears any image already set. When it is
    ''' on, one loaded image is shared by both panels and both trees.
    ''' </summary>
    Private Sub SetBackGroundImageForTreeControls()
        Try
            Dim img As Image = Nothing

            Panel2.BackColor = Color.White
            Panel7.BackColor = Color.White

            ' Relies on GlobalINIInst.InitTreeBackGroundImage having run, which KickOffMainProgram
            ' calls just before this method.
            If GlobalINIInst.UseBackGroundImageForTreeView Then
                img = Image.FromFile(Path.Combine(Application.StartupPath, "Images", "treeback.jpg"))
            End If

            Panel2.BackgroundImage = img
            TreeControl3.BackgroundImage = img

            Panel7.BackgroundImage = img
            TreeControl1.BackgroundImage = img

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetBackGroundImageForTreeControls", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-select, lineless, borderless themed style as InitTreeControl1.
    ''' </summary>
    Private Sub InitTreeControl3()
        TreeControl3.SetTreeControlStyle(TreeControlStyles.StandardThemed)

        TreeControl3.BorderStyle = TreeBorderStyle.None
        TreeControl3.Indicators = Indicators.None
        TreeControl3.LineVisibility = LineBoxVisibility.Nowhere
        TreeControl3.SelectMode = SelectMode.Single
    End Sub

    Private Sub InitTreeControl1()
        TreeControl1.SetTreeControlStyle(TreeControlStyles.StandardThemed)

        TreeControl1.BorderStyle = TreeBorderStyle.None
        TreeControl1.Indicators = Indicators.None
        TreeControl1.LineVisibility = LineBoxVisibility.Nowhere
        TreeControl1.SelectMode = SelectMode.Single
    End Sub

    ''' <summary>
    ''' Order matters here. The editor licence is registered before InitializeComponent and before
    ''' InitTern creates editors. GCurDpi is measured before InitTabbedGroups scales sizes with it.
    ''' The activation object exists before Load reads the edition.
    ''' </summary>
    Public Sub New(ByVal PSettingsINIFileName As String)
        Tern.TerSetLicenseKey("YOUR-TER-LICENSE-KEY")
        InitializeComponent()

        _activationInst = New clsActivation(CommonAppDataProductDir, PSettingsINIFileName)

        ' Docked content is arranged inside the tool strip container's content area. TabControl1
        ' becomes the inner control that stays in the middle.
        _dockingManager = New DockingManager(ToolStripContainer1.ContentPanel, Crownwood.DotNetMagic.Common.VisualStyle.Office2007Blue)
        _dockingManager.InnerControl = TabControl1

        TabControl1.Dock = DockStyle.Fill
        TabControl1.PositionTop = True
        TabControl1.HideTabsMode = HideTabsModes.HideAlways
        TabControl3.HideTabsMode = HideTabsModes.HideAlways

        ProgressBarPanel.Visible = False
        TmpPanel.Dock = DockStyle.Fill

        ' Reads the horizontal DPI once. Every later scale factor in this form is GCurDpi / 96,
        ' for example 1.25 at 120 DPI.
        Using g As System.Drawing.Graphics = Me.CreateGraphics()
            GCurDpi = CInt(g.DpiX)
        End Using

        InitTabbedGroups()
    End Sub

#End Region

#Region " Docking Control "

    ''' <summary>
    ''' The width scales with DPI: at 120 DPI, 150 × 1.25 = 187.5, which becomes a 188-pixel-wide
    ''' content. The content is docked left and then hidden, so nothing shows until other code
    ''' reveals it.
    ''' </summary>
    Private Sub InitTabbedGroups()
        ' Create a new Content object from the TabbedGroups instance to float on demand
        _c = CreateTabbedGroupsContent()

        _c.DisplaySize = New System.Drawing.Size(_radBarWidth * (GCurDpi / 96), 0)
        _c.FloatingSize = New System.Drawing.Size(_radBarWidth * (GCurDpi / 96), _radBarHeight)
        _c.AutoHideSize = New System.Drawing.Size(_radBarWidth * (GCurDpi / 96), 0)
        _c.CaptionBar = False
        _c.CloseButton = False

        ' Dock on the left initially
        _dockingManager.AddContentWithState(_c, State.DockLeft)

        ' Start with everything hidden
        _dockingManager.HideAllContents()
    End Sub

    ''' <summary>
    ''' Registers TabbedGroups1 with the docking manager under the title "Menu" and returns the
    ''' resulting content.
    ''' </summary>
    Private Function CreateTabbedGroupsContent() As Content
        Dim tabbedContent As Content = _dockingManager.Contents.Add(TabbedGroups1, "Menu")

        Return tabbedContent
    End Function

#End Region

    ''' <summary>
    ''' One-shot startup step: the timer disables itself first. It decrypts the settings INI to a
    ''' temporary TMP.ini, reads the "Check Activation" flag and deletes the copy at once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Try
            Dim strTmpINI As String
            Dim curActStat As String = ""
            Dim chkActivationStatus As Boolean = False
            strTmpINI = CommonAppDataCompanyDir & "\" & CommonAppDataProductName & "\TMP.ini"
            DecryptFile(_activationInst.PSettingsINI.EncryptedINIFilePath, strTmpINI)
            curActStat = INIAcc.INIRead(strTmpINI, "Activation Info", "Check Activation")
            If File.Exists(strTmpINI) Then Kill(strTmpINI)

            ' An empty flag or "YES" (any case, trimmed) means activation must be checked; any
            ' other value skips the check.
            If String.IsNullOrEmpty(curActStat) Then
                chkActivationStatus = True
            ElseIf curActStat.Trim.ToUpper() = "YES" Then
                chkActivationStatus = True
            End If

            If chkActivationStatus Then
                ' If Config2.ini beside the program holds this computer's name (compared trimmed
                ' and case-insensitively), the activation check is skipped.
                strTmpINI = Application.StartupPath + "\Config2.ini"
                If File.Exists(strTmpINI) Then
                    Dim pcName As String = File.ReadAllText(strTmpINI)
                    If pcName.Trim.ToUpper() = My.Computer.Name.Trim.ToUpper() Then chkActivationStatus = False
                End If
            End If

            If chkActivationStatus Then
                ' A finished first or repeat activation schedules a second check through Timer4. A
                ' not-activated result ends the process immediately with End, before StartProgram.
                ' Any other result falls through to StartProgram.
                Dim actStatus = _activationInst.CheckActivationStatus(False)
                Select Case actStatus
                    Case clsActivation.ActivationResultStatus.asActivationFinished, clsActivation.ActivationResultStatus.asReActivationFinished
                        Timer4.Enabled = True
                    Case clsActivation.ActivationResultStatus.asNOTActivated
                        End
                End Select
            End If

            StartProgram()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: disables itself, then asks the activation object for its second confirmation.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            Timer4.Enabled = False
            _activationInst.DblCheckActivationStatus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer4_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Consultant editions need consultant details; all other editions, including ConsultantAuthor,
    ''' need company details. If they are missing, the matching modal form is shown with a reference
    ''' to this form, and KickOffMainProgram is not reached from here.
    ''' </summary>
    Private Sub StartProgram()
        Try
            _isFirstEntryEver = False

            If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Then
                Dim userDetails = New clsUserDetails()

                If Not userDetails.ConsultantDetailsExist Then
                    _isFirstEntryEver = True

                    _consultantDetailsForm = New frmConsultantDetails()
                    _consultantDetailsForm.UserDetailsInst = userDetails
                    _consultantDetailsForm.MainForm = Me

                    _consultantDetailsForm.ShowDialog()
                    Exit Sub
                End If
            Else
                Dim userDetails = New clsUserDetails()

                If Not userDetails.CompanyDetailsExist Then
                    _isFirstEntryEver = True

                    _clientDetailsForm = New frmClientDetails()
                    _clientDetailsForm.UsrType = frmClientDetails.UserType.Company
                    _clientDetailsForm.UserDetailsInst = userDetails
                    _clientDetailsForm.MainForm = Me

                    _clientDetailsForm.ShowDialog()
                    Exit Sub
                End If
            End If

            KickOffMainProgram()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StartProgram", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Edition decides visibility. Demo loses version control, policy log and compliance items;
    ''' Demo and Basic also lose export/import and email. Then the INI-backed settings load before
    ''' the shared tables are built.
    ''' </summary>
    Private Sub KickOffMainProgram()
        Try
            VerifyRecentFile()
            TableLayoutPanel1.RowStyles(0).Height = 0 ' Eliminates Gap where .rad file opens itself. 12/03/08

            If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Demo Then
                PolicyVersionControlToolStripMenuItem.Visible = False
                PolicyLogToolStripMenuItem.Visible = False
                ToolStripSeparator13.Visible = False

                UnderstandingEmployeesToolStripMenuItem.Visible = False
                NotificationGeneralToolStripMenuItem.Visible = False
                ViewComplianceByPoliciesToolStripMenuItem.Visible = False
                ViewComplianceByEmployeesToolStripMenuItem.Visible = False
            End If

            If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Demo Or
                _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Basic Then
                ExportImportToolStripMenuItem.Visible = False
                ToolStripSeparator32.Visible = False

                NotificationViaEmailToolStripMenuItem.Visible = False
                emailHandbookToolStripButton.Visible = False
                ToolStripLabel2.Visible = False
            End If

            'Somehow this won't always trigger the status terminology and cause object null during restart of parameters
            'so calling this directly instead
            GlobalINIInst.InitStatus()
            GlobalINIInst.InitTerminology()

            GlobalINIInst.InitStylePagesFontSetLogo()
            GlobalINIInst.InitConfigureHandbook()
            GlobalINIInst.InitProgramMessages()
            GlobalINIInst.InitEmployeeDetailsSetting()
            GlobalINIInst.InitTreeBackGroundImage()
            SetBackGroundImageForTreeControls()

            _progMsg = New ProgramMessages()

            ' Status must be initialised before InitStatusComboBox reads its table. Terminology
            ' must be initialised before ApplyAllTerminologies.
            Status.Initialize()

            InitStatusComboBox()

            Terminology.Initialize()
            ApplyAllTerminologies()

            PageStyle.Initialize()

            Pages.Initialize()
            FontSet.Initialize()
            Logo.Initialize()

            ' Index 1 opens the dialog on its Open page, as the Open menu does.
            ShowNewOpenPlan(1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in KickOffMainProgram", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on demand from the Activation menu. Unlike Timer1, it decrypts the settings INI in
    ''' place and re-encrypts it after reading the flag, then passes True to CheckActivationStatus.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer5.Tick
        Try
            Timer5.Enabled = False

            _activationInst.PSettingsINI.DecryptPSINI()
            ' Manually validates the activation status on demand
            Dim curActStat = INIAcc.INIRead(_activationInst.PSettingsINI.DecryptedINIFilePath, "Activation Info", "Check Activation")
            _activationInst.PSettingsINI.EncryptPSINI(False)

            Dim chkActivationStatus As Boolean = False

            If String.IsNullOrEmpty(curActStat) Then
                chkActivationStatus = True
            ElseIf curActStat.Trim.ToUpper() = "YES" Then
                chkActivationStatus = True
            End If

            ' When a check is due, the method always exits after reporting the outcome. The
            ' "Already Activated Manually." message appears only when the flag is something other
            ' than empty or "YES".
            If chkActivationStatus Then
                Dim actStatus = _activationInst.CheckActivationStatus(True)
                Select Case actStatus
                    Case clsActivation.ActivationResultStatus.asReActivationFinished
                        MessageBox.Show("The product has already been activated.", _activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Case clsActivation.ActivationResultStatus.asActivationFinished
                        Timer4.Enabled = True
                End Select
                Exit Sub
            End If
            MsgBox("Already Activated Manually.")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProductActivationToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Only starts Timer5, so the check runs on a later timer tick, after the menu click has been
    ''' handled.
    ''' </summary>
    Private Sub ProductActivationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProductActivationToolStripMenuItem.Click
        Timer5.Enabled = True
    End Sub

#Region " New / Open "

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click
        ShowNewOpenPlan(0)
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        ShowNewOpenPlan(1)
    End Sub

    ''' <summary>
    ''' Index 0 opens the New page and 1 the Open page. The previous dialog's file path is passed
    ''' into the new dialog so the last choice is offered again. The file is opened only when the
    ''' dialog returns OK.
    ''' </summary>
    Private Sub ShowNewOpenPlan(ByVal InitTabPageIndex As Integer)
        Dim pmFP = String.Empty
        Try
            If _isFirstEntryEver Then
                UserGuideToolStripMenuItem.PerformClick()
            End If

            If _newOpenForm IsNot Nothing Then pmFP = _newOpenForm.PMFilePath
            _newOpenForm = New frmNewOpen()
            _newOpenForm.MainForm = Me
            _newOpenForm.InitTabPageIndex = InitTabPageIndex
            _newOpenForm.PMFilePath = pmFP

            Dim result = _newOpenForm.ShowDialog()
            If result = DialogResult.OK Then OpenPMFile(False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ShowNewOpenPlan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs the translator once with "/check" and waits for it. Exit code 1 means an update is
    ''' needed: it then runs the translator again with no arguments and waits.
    ''' </summary>
    Private Sub ExecTranslator()
        'currently this function does not check its present operating cultureinfo name.
        'normally it will only exec if the env. is set to 2057 english (UK)
        Dim fn = Application.StartupPath & "\Translator\AutoTranslator.exe"
        If Not File.Exists(fn) Then
            MsgBox("Can not run auto translator. " & vbCrLf & "File " & fn & " is missing.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' WaitForExit blocks until the process ends, so each wait loop finishes after a single
        ' pass.
        Dim procId = Process.Start(fn, "/check")

        Do
            'wait here
            procId.WaitForExit()
        Loop While Not procId.HasExited

        If procId.ExitCode = 1 Then '1 is need updating
            MsgBox("Please wait whilst we update your database.", MsgBoxStyle.Information, "Process")
            procId = Process.Start(fn)
            Do
                'wait here
                procId.WaitForExit()
            Loop While Not procId.HasExited
        End If
    End Sub


End Class
