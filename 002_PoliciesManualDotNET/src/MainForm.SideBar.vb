Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Common
Imports BRADANOR_Product_Activation

Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Base Code in the Fourth Lower Tab Occman (TabbedGroups1) to set up an OutlookBar structure"

    ''' <summary>
    ''' Builds the sidebar: one OutlookBar per group, each hosted in its own leaf of TabbedGroups1
    ''' and stacked top to bottom in creation order. Five bars are built for the Starter edition and
    ''' six for the others. OnTitleClick and SetButtonClicked later walk these leaves from FirstLeaf
    ''' with NextLeaf, so the order of the blocks below is the order of the bars on screen and in
    ''' button navigation.
    ''' </summary>
    Private Sub PopulateTabbedGroupsControl()
        '--------------------------------------------------------
        'Setup Tabs and Outlook Bars in Tabbed Groups Control...
        '--------------------------------------------------------
        Dim CurOutlookBar As OutlookBar = Nothing
        ' Keeps the Handbook bar so that the Finally block can open it once building ends, whether
        ' or not a later bar failed.
        Dim FirstOutlookBar As OutlookBar = Nothing
        ' Stays Nothing until the first bar is placed, and decides below whether a bar reuses the
        ' existing leaf or appends a new one.
        Dim CurTabGroupLeaf As TabGroupLeaf = Nothing

        Try

            With TabbedGroups1
                ' Clearing first means a second call rebuilds the sidebar instead of adding a
                ' duplicate set of bars.
                .RootSequence.Clear()
                ' A vertical root direction stacks the leaves, and so the bars, one above another.
                .RootDirection = LayoutDirection.Vertical
            End With
            '_____________________________________________________________________
            'HANDBOOK_TAB:
            CurOutlookBar = New OutlookBar("Handbook", String.Empty, Terminology.Handbook, String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
            With CurOutlookBar
                ' The whole title bar acts as a button, so a click anywhere on it raises
                ' OnTitleClick.
                .TitleBar.ActAsButton = ActAsButton.WholeControl
                ' Every bar writes this field again, so it ends holding the forecolor of the last
                ' bar built. OnTitleClick uses it to repaint every title that is not selected.
                _bk_ForeColorOfTitleBar = .ForeColor
                ' The first argument is the button tag, a fixed key that OnButtonClick and
                ' SetButtonClicked match on. The second is the caption, built from Terminology, so
                ' renaming a term changes the visible text but not the routing.
                .AddButton("Policy Tree", Terminology.Policy & " Tree", ImageList3.Images(8))
                .AddButton("Compile Handbook", "Compile " & Terminology.Handbook, ImageList3.Images(6))
                .AddButton("Reconfigure Handbook", "Reconfigure " & Terminology.Handbook, ImageList3.Images(7))
                .AddButton("Search", "Search", ImageList3.Images(13))
                .AddButton("Arrange By", "Arrange By", ImageList3.Images(14))
                .AddButton("Publish", "Publish", ImageList3.Images(24))
            End With
            ' Only the first bar finds CurTabGroupLeaf empty and reuses the leaf at index 0 of the
            ' root sequence. Every later block appends a new leaf after it.
            If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
            Else 'Create the next Tab Group by inserting into the RootSequence
                'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf()
            End If
            ' The bar goes in as the leaf's first page. OnTitleClick and SetButtonClicked read
            ' TabPages(0).Control and cast it to OutlookBar, so each leaf must hold its bar at
            ' index 0.
            CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
            ' A leaf starts with Space 0, collapsed to its minimum size, until OnTitleClick gives
            ' the selected leaf Space 100.
            CurTabGroupLeaf.Space = 0
            ' The bar's requested minimum is the floor a collapsed leaf shrinks to, so its title
            ' bar stays reachable.
            CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
            ' Locks the resize bar between leaves, so the user cannot drag the stacked bars to
            ' other sizes.
            CurTabGroupLeaf.ResizeBarLock = True
            ' Set only in the Handbook block, so FirstOutlookBar always refers to the top bar.
            FirstOutlookBar = CurOutlookBar
            '_____________________________________________________________________
            'REPORTS_TAB:
            CurOutlookBar = New OutlookBar("Reports", String.Empty, "Reports", String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
            With CurOutlookBar
                .TitleBar.ActAsButton = ActAsButton.WholeControl
                _bk_ForeColorOfTitleBar = .ForeColor
                ' The Reports button is routed to the same command as Compile Handbook in
                ' OnButtonClick.
                .AddButton("Reports", "Reports", ImageList3.Images(9))
            End With
            If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
            Else 'Create the next Tab Group by inserting into the RootSequence
                'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf()
            End If
            CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
            CurTabGroupLeaf.Space = 0
            CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
            CurTabGroupLeaf.ResizeBarLock = True
            '_____________________________________________________________________
            'VERSION_CONTROL_REPORT_TAB:
            If _activationInst.MyProdInfo.CurProdEdition <> clsActivation.ProductEdition.Starter Then
                ' Version Control is built only when the edition is not Starter. The number of
                ' leaves therefore varies, and the leaf walks elsewhere follow NextLeaf instead of
                ' assuming a count.
                CurOutlookBar = New OutlookBar("Version Control", String.Empty, "Version Control", String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
                With CurOutlookBar
                    .TitleBar.ActAsButton = ActAsButton.WholeControl
                    _bk_ForeColorOfTitleBar = .ForeColor
                    .AddButton("Policy Version Control", Terminology.Policy & " Version Control", ImageList3.Images(12))
                    .AddButton("Policy Log", Terminology.Policy & " Log", ImageList3.Images(10))
                End With
                If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                    CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
                Else 'Create the next Tab Group by inserting into the RootSequence
                    'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                    CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf()
                End If
                CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
                CurTabGroupLeaf.Space = 0
                CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
                CurTabGroupLeaf.ResizeBarLock = True
            End If
            '_____________________________________________________________________
            'EMPLOYEE_COMPLIANCE_REPORT_TAB:
            CurOutlookBar = New OutlookBar("Employee Compliance", String.Empty, "Employee Compliance", String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
            With CurOutlookBar
                .TitleBar.ActAsButton = ActAsButton.WholeControl
                _bk_ForeColorOfTitleBar = .ForeColor
                .AddButton("Edit Employees", "Edit Employees", ImageList3.Images(4))

                ' The notification and agreement buttons appear only for Business,
                ' Business_Premium and Enterprise. Any other edition gets Edit Employees alone in
                ' this bar.
                If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Business Or _
                        _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Business_Premium Or _
                            _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Enterprise Then
                    .AddButton("Understanding Employee Notification", "Understanding Employee Notification", ImageList3.Images(21))
                    .AddButton("Notification General", "Notification" & ControlChars.CrLf & "[General]", ImageList3.Images(17))
                    ' Business lacks the email button, so it gets four extra buttons here while
                    ' Business_Premium and Enterprise get five.
                    If _activationInst.MyProdInfo.CurProdEdition <> clsActivation.ProductEdition.Business Then
                        .AddButton("Notification Via Email", "Notification" & ControlChars.CrLf & "[Via Email]", ImageList3.Images(11))
                    End If
                    ' Both agreement views share image 19 and differ only in tag and caption.
                    .AddButton("View Agreement by Policies", "View Agreement by Policies", ImageList3.Images(19))
                    .AddButton("View Agreement by Employees", "View Agreement by Employees", ImageList3.Images(19))
                End If
            End With
            If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
            Else 'Create the next Tab Group by inserting into the RootSequence
                'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf()
            End If
            CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
            CurTabGroupLeaf.Space = 0
            CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
            CurTabGroupLeaf.ResizeBarLock = True
            '_____________________________________________________________________
            'OPTIONS_TAB:
            CurOutlookBar = New OutlookBar("User Options", String.Empty, "User Options", String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
            With CurOutlookBar
                .TitleBar.ActAsButton = ActAsButton.WholeControl
                _bk_ForeColorOfTitleBar = .ForeColor
                ' Enterprise gets separate Consultant Details and Client Details buttons and menu
                ' items. Every other edition keeps one details entry, captioned and titled Company
                ' Details.
                If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Enterprise Then
                    ' Both branches give the tag "Options", so OnButtonClick routes the button to
                    ' ConsultantDetailsToolStripMenuItem whatever its caption says.
                    .AddButton("Options", "Consultant Details", ImageList3.Images(0))
                    .AddButton("Client Details", "Client Details", ImageList3.Images(1))
                    ConsultantDetailsToolStripMenuItem.Visible = True
                    ClientDetailsToolStripMenuItem.Visible = True
                Else
                    .AddButton("Options", "Company Details", ImageList3.Images(0))
                    ' The consultant menu item stays visible in this branch but is retitled, so it
                    ' serves as the company details command.
                    ConsultantDetailsToolStripMenuItem.Visible = True
                    ConsultantDetailsToolStripMenuItem.Text = "Company Details..."
                    ClientDetailsToolStripMenuItem.Visible = False
                End If
                ' These three buttons are added in every edition, after the edition-dependent
                ' details buttons.
                .AddButton("Terminology", "Terminology", ImageList3.Images(5))
                .AddButton("Edit Tags", "Edit Tags", ImageList3.Images(23))
                .AddButton("Edit Styles", "Edit Styles", ImageList3.Images(22))
            End With
            If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
            Else 'Create the next Tab Group by inserting into the RootSequence
                'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf
            End If
            CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
            CurTabGroupLeaf.Space = 0
            CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
            CurTabGroupLeaf.ResizeBarLock = True

            '_____________________________________________________________________
            'RESOURCES_TAB:
            CurOutlookBar = New OutlookBar("Resources", String.Empty, "Resources", String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
            With CurOutlookBar
                .TitleBar.ActAsButton = ActAsButton.WholeControl
                _bk_ForeColorOfTitleBar = .ForeColor
                ' The tags "Resource 1" and "Resource 2" decide which content OnButtonClick loads
                ' into the resources tab. The captions are display text only.
                .AddButton("Resource 1", "Resource Libray", ImageList3.Images(2))
                .AddButton("Resource 2", "BRADANOR Resources", ImageList3.Images(3))
            End With
            If CurTabGroupLeaf Is Nothing Then 'No Tab Group has been created, create the first one
                CurTabGroupLeaf = TabbedGroups1.RootSequence(0)
            Else 'Create the next Tab Group by inserting into the RootSequence
                'Instead of CurTabGroupLeaf.AddNewLeaf: insert into the RootSequence constraining with the minimum size
                CurTabGroupLeaf = TabbedGroups1.RootSequence.AddNewLeaf
            End If
            CurTabGroupLeaf.TabPages.Add(New TabPage("OutlookBar", CurOutlookBar))
            CurTabGroupLeaf.Space = 0
            CurTabGroupLeaf.MinimumSize = CurOutlookBar.MinimumRequestedSize
            CurTabGroupLeaf.ResizeBarLock = True
            '_______________________________________________________________________________________________________________________
            ' Make first outlook bar visible
            TabbedGroups1.ResizeBarVector = 0
            ' Force a repositioning of items now we have added new ones
            TabbedGroups1.RootSequence.Reposition()

        Catch ex As Exception
            ' The error is reported, not rethrown. Bars built before the failure stay in place,
            ' and the Finally block still runs.
            MessageBox.Show(ex.Message, "Error in PopulateTabbedGroupsControl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Opening the first bar here runs even after an error, as long as the Handbook bar was
            ' built. It also sets _curOpenOutlookBar, which OnMouse_Wheel reads.
            If Not FirstOutlookBar Is Nothing Then
                OnTitleClick(FirstOutlookBar.TitleBar, EventArgs.Empty)
            End If
        End Try
    End Sub

#Region "OptiongroupButtons' Events"

    ''' <summary>
    ''' Opens the bar whose title was clicked and collapses all the others. It is also called
    ''' directly by PopulateTabbedGroupsControl and SetButtonClicked with a bar's TitleBar as
    ''' sender.
    ''' </summary>
    Private Sub OnTitleClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim CurOutlookBar As OutlookBar
        Dim i As Integer = 0
        'SO THAT WHEN THE FOURTH TAB OCCUPIES THE WHOLE BUTTON GROUPS AREA WE CAN LEAVE THE MOUSE WHEEL FOR SCROLLING THE FORM:
        TabbedGroups1.Focus()

        ' The sender must be a TitleBar. The cast throws for anything else, and this handler has
        ' no Try block of its own.
        Dim CurTitleBar As TitleBar = CType(sender, TitleBar)
        Dim curTabGroupLeaf As TabGroupLeaf = TabbedGroups1.FirstLeaf

        ' Visits every leaf in order. Exactly one bar opens, as long as each bar's title carries a
        ' distinct tag.
        Do While Not curTabGroupLeaf Is Nothing
            'This will allow for multiple optiongroups on the TabbedGroups' PropertiesButtons section:
            CurOutlookBar = CType(curTabGroupLeaf.TabPages(0).Control, OutlookBar)
            Dim NextTitleBar As TitleBar = CurOutlookBar.TitleBar
            ' Bars are matched by title tag, not by reference, so two bars sharing a tag would
            ' both open.
            If NextTitleBar.Tag = CurTitleBar.Tag Then
                ' Records the open bar so that wheel scrolling goes to the bar the user can see.
                _curOpenOutlookBar = CurOutlookBar
                NextTitleBar.ForeColor = Color.White
                ' With every other leaf at Space 0, the selected leaf takes all the room left
                ' over, and the rest shrink to their MinimumSize.
                curTabGroupLeaf.Space = 100
            Else
                ' Restores the color saved while the bars were built.
                NextTitleBar.ForeColor = _bk_ForeColorOfTitleBar
                curTabGroupLeaf.Space = 0
            End If
            curTabGroupLeaf = TabbedGroups1.NextLeaf(curTabGroupLeaf)
            i += 1
        Loop
        ' Reposition applies the new Space values. Without it, the layout would not change until
        ' the next resize.
        TabbedGroups1.RootSequence.Reposition()
    End Sub

    ''' <summary>
    ''' Handles every sidebar button. It first highlights the button and opens its bar through
    ''' SetButtonClicked, then dispatches on the button tag, mostly by clicking the matching menu or
    ''' toolbar item so that both paths run the same code.
    ''' </summary>
    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The clicked button is kept in two fields. _curButton is the one dispatched below,
            ' and SetButtonClicked also fills _prevButton and _nextButton from it.
            _newClickedButton = CType(sender, ButtonWithStyle)
            SetButtonClicked(_newClickedButton)
            _curButton = _newClickedButton
            ' The cases match the tags given in PopulateTabbedGroupsControl. A tag with no case
            ' gets only the highlighting and bar opening done above.
            Select Case _curButton.Tag
                Case "Publish"
                    PublishThePolicyToolStripMenuItem.PerformClick()
                Case "Policy Tree"
                    'This shall check and apply pending comment edits:
                    If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
                        _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
                    End If
                    TabControl1.SelectedIndex = 1 'SHOW THE HANDBOOK TAB...
                    ' If a search or arrange-by filter is active, clicking the show-all button
                    ' returns the handbook tab to the full tree.
                    If _searchArrangeByState <> SearchArrangeByState.None Then 'THIS SELECTION MIGHT PERTAIN TO A PRIOR SEARCH RESULT SCENARIO THAT IS RESTORED.
                        ButtonWithStyle1.PerformClick() 'THIS IS THE SHOW ALL BUTTON.
                    End If
                Case "Compile Handbook"
                    compileHandbookToolStripButton.PerformClick()
                Case "Reconfigure Handbook"
                    ReconfigureHandbookToolStripMenuItem.PerformClick()
                Case "Search"
                    'This shall check and apply pending comment edits:
                    If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
                        _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
                    End If
                    TabControl1.SelectedIndex = 1 'SHOW THE HANDBOOK TAB...
                    ' Index 1 of TabControl4 is the search page, and the Arrange By case below
                    ' selects index 0.
                    TabControl4.SelectedIndex = 1
                    ' When the side panel is already open, inputs are reset only when switching
                    ' over from another mode, so clicking Search again keeps the typed word. When
                    ' the panel is collapsed, inputs are always reset and the panel is opened.
                    If Not SplitContainer4.Panel1Collapsed Then
                        If _searchArrangeByState <> SearchArrangeByState.Search Then
                            searchWordTextBox.Text = String.Empty
                            searchScopeComboBox.SelectedIndex = 0
                            _searchArrangeByState = SearchArrangeByState.Search
                            ' Returns the tree to its unfiltered form before the new mode starts.
                            BackToAllPolicyTree()
                        End If
                    Else
                        searchWordTextBox.Text = String.Empty
                        searchScopeComboBox.SelectedIndex = 0
                        _searchArrangeByState = SearchArrangeByState.Search
                        SplitContainer4.Panel1Collapsed = False
                    End If
                    searchWordTextBox.Focus()
                    ' Policy editing commands stay disabled while the search or arrange-by panel
                    ' is in use.
                    PolicyToolStripMenuItem.Enabled = False
                    policyToolStripSplitButton.Enabled = False
                    policyTreeContextMenuStrip.Enabled = False
                Case "Arrange By"
                    'This shall check and apply pending comment edits:
                    If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
                        _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
                    End If
                    TabControl1.SelectedIndex = 1 'SHOW THE HANDBOOK TAB...
                    TabControl4.SelectedIndex = 0
                    If Not SplitContainer4.Panel1Collapsed Then
                        ' Follows the Search pattern: reset only on a mode change when the panel
                        ' is open, always when it was collapsed.
                        If _searchArrangeByState <> SearchArrangeByState.ArrangeBy Then
                            arrangeByComboBox.SelectedIndex = 0
                            _searchArrangeByState = SearchArrangeByState.ArrangeBy
                            BackToAllPolicyTree()
                        End If
                    Else
                        arrangeByComboBox.SelectedIndex = 0
                        _searchArrangeByState = SearchArrangeByState.ArrangeBy
                        SplitContainer4.Panel1Collapsed = False
                    End If
                    PolicyToolStripMenuItem.Enabled = False
                    policyToolStripSplitButton.Enabled = False
                    policyTreeContextMenuStrip.Enabled = False
                Case "Client Details" 'SAME AS OPTIONS
                    ClientDetailsToolStripMenuItem.PerformClick()
                Case "Resource 1"
                    'This shall check and apply pending comment edits:
                    If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
                        _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
                    End If
                    ' Loads the resource library content before selecting a node in it.
                    InitResourceLibrary(Me)
                    Dim NewSelectedTreeNode As Crownwood.DotNetMagic.Controls.Node = Nothing
                    ' SearchForEndNode fills NewSelectedTreeNode through its first argument. The
                    ' node is selected only when the call returns True.
                    If SearchForEndNode(NewSelectedTreeNode, Nothing) Then
                        NewSelectedTreeNode.Select()
                    End If
                    ' Calls the tree click handler directly, so the display updates as if the user
                    ' had clicked the newly selected node.
                    TreeControl2_Click(sender, e)
                    TabControl1.SelectedIndex = 2 'SHOW THE RESOURCES TAB...
                    ' Print preview is enabled for the resource library and disabled for the other
                    ' resource set.
                    PrintPreviewToolStripMenuItem.Enabled = True
                Case "Resource 2"
                    'This shall check and apply pending comment edits:
                    If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
                        _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
                    End If
                    ' Same sequence as Resource 1 but loads the other resource set.
                    InitBradanorResources(Me)
                    Dim NewSelectedTreeNode As Crownwood.DotNetMagic.Controls.Node = Nothing
                    If SearchForEndNode(NewSelectedTreeNode, Nothing) Then
                        NewSelectedTreeNode.Select()
                    End If
                    TreeControl2_Click(sender, e)
                    TabControl1.SelectedIndex = 2 'SHOW THE RESOURCES TAB...
                    PrintPreviewToolStripMenuItem.Enabled = False
                Case "Resource 3"
                Case "Reports"
                    ' Runs the same toolbar command as Compile Handbook.
                    compileHandbookToolStripButton.PerformClick()
                Case "Options"
                    ' Outside Enterprise, this menu item carries the Company Details caption set
                    ' during population.
                    ConsultantDetailsToolStripMenuItem.PerformClick()
                Case "Terminology"
                    TerminologyToolStripMenuItem.PerformClick()
                Case "Security"
                Case "Edit Employees"
                    EditEmployeesToolStripMenuItem.PerformClick()
                Case "Policy Version Control"
                    PolicyVersionControlToolStripMenuItem.PerformClick()
                Case "Policy Log"
                    PolicyLogToolStripMenuItem.PerformClick()
                Case "Edit Tags"
                    EditTagsToolStripMenuItem.PerformClick()
                Case "Edit Styles"
                    EditStylesToolStripMenuItem.PerformClick()
                Case "Understanding Employee Notification"
                    UnderstandingEmployeesToolStripMenuItem.PerformClick()
                Case "Notification General"
                    NotificationGeneralToolStripMenuItem.PerformClick()
                Case "Notification Via Email"
                    NotificationViaEmailToolStripMenuItem.PerformClick()
                Case "View Agreement by Policies"
                    ViewComplianceByPoliciesToolStripMenuItem.PerformClick()
                Case "View Agreement by Employees" 'fka ViewPreAcknowledgement
                    ViewComplianceByEmployeesToolStripMenuItem.PerformClick()
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OnButtonClick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the terminology editor modally and, on OK, copies every edited term into Terminology
    ''' before refreshing the lists, buttons and search area that depend on the terms.
    ''' </summary>
    Private Sub OpenEditTerminology()
        Dim EditTerminologyFormInst As New EditTerminologyForm
        EditTerminologyFormInst.MainForm = Me
        ' A cancelled dialog changes nothing, because all updates are inside this branch.
        If EditTerminologyFormInst.ShowDialog = DialogResult.OK Then
            'Update The Terminology Setting in this session:
            Dim ctl As Control
            With EditTerminologyFormInst.termsPanel
                For i As Integer = 0 To .Controls.Count - 1
                    ctl = .Controls(i)
                    ' Only controls whose tag begins with "TextBox" hold terms. The rest of the
                    ' tag is the term's index.
                    If ctl.Tag.StartsWith("TextBox") Then
                        ' The seven characters of "TextBox" are skipped. For a tag "TextBox12",
                        ' Substring(7, 9 - 7) gives "12", so p = 12.
                        Dim p As Integer = CInt(ctl.Tag.ToString.Substring(7, ctl.Tag.ToString.Length - 7))
                        Terminology.UpdateTerm(ctl.Text.Trim, p)
                    End If
                Next
            End With
            ' The refresh calls run only after every term has gone through UpdateTerm in the loop
            ' above.
            Policies_Manual_DotNET.Status.Initialize()
            InitStatusComboBox()
            'Apply the new terminology to all of the buttons.
            Terminology.Initialize()
            ApplyAllTerminologies()
            InitSearchArea()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the empty panel area moves focus to the TabbedGroups control, as OnTitleClick does.
    ''' </summary>
    Private Sub OnPanelClick(ByVal sender As Object, ByVal e As EventArgs)
        'SO THAT WHEN THE FOURTH TAB OCCUPIES THE WHOLE BUTTON GROUPS AREA WE CAN LEAVE THE MOUSE WHEEL FOR SCROLLING THE FORM:
        TabbedGroups1.Focus()
    End Sub

    ''' <summary>
    ''' Scrolls the open bar one step per wheel event, and only when its vertical scrollbar is
    ''' shown.
    ''' </summary>
    Private Sub OnMouse_Wheel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' _curOpenOutlookBar is set by OnTitleClick. If it is still Nothing, the exception
            ' ends in the message box below.
            If _curOpenOutlookBar.VScrollBar1.Visible Then
                Dim mouseArgs As MouseEventArgs = CType(e, MouseEventArgs)
                ' The sign of Delta picks the direction. For example, Delta -120 scrolls by -1,
                ' and 120 or 0 scrolls by +1, whatever the size of the turn.
                If mouseArgs.Delta < 0 Then
                    _curOpenOutlookBar.MouseWheelScroll(-1)
                Else
                    _curOpenOutlookBar.MouseWheelScroll(1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OnMouse_Wheel", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Clears the pushed state and white-backs every other button in all bars, pushes the clicked
    ''' one, records its neighbours in _prevButton and _nextButton, then opens the bar that holds it.
    ''' Neighbours wrap across bars and around the ends of the sidebar.
    ''' </summary>
    Private Sub SetButtonClicked(ByVal button As ButtonWithStyle)
        Dim prevTabGroupLeaf As TabGroupLeaf = Nothing
        Dim indexBtn As Integer
        Dim prevCurTabGroupLeaf As TabGroupLeaf = Nothing
        Try

            'Restore all buttons ( Set To False Push Value )
            'Set Prev Button And Next Button
            Dim iOption As Integer
            Dim CurOutlookBar As OutlookBar
            'This will allow for multiple optiongroups on the TabbedGroups PropertiesButtons section:
            Dim curTabGroupLeaf As TabGroupLeaf = TabbedGroups1.FirstLeaf
            Do While Not curTabGroupLeaf Is Nothing
                'This will allow for multiple optiongroups on the TabbedGroups' PropertiesButtons section:
                CurOutlookBar = CType(curTabGroupLeaf.TabPages(0).Control, OutlookBar)
                Dim arrButtons() As ButtonWithStyle = CurOutlookBar.ArrButtonWithStyle
                Dim arrTextBox() As RichTextBox = CurOutlookBar.ArrButtonRichTextBox
                For iOption = 0 To arrButtons.Length - 1
                    ' The clicked button is found by tag, so tags must be unique across all bars.
                    If button.Tag = arrButtons(iOption).Tag Then
                        ' Inside a bar, the previous button is simply the one before.
                        If iOption - 1 >= 0 Then
                            _prevButton = arrButtons(iOption - 1)
                        Else
                            ' For a bar's first button, the neighbour is the previous bar's last
                            ' button. In the first bar, prevTabGroupLeaf is still Nothing, so it
                            ' wraps to the last leaf. For example, Policy Tree gets the last
                            ' Resources button.
                            If prevTabGroupLeaf Is Nothing Then
                                prevTabGroupLeaf = TabbedGroups1.LastLeaf
                            End If
                            Dim prevcurOutlookBar As OutlookBar = CType(prevTabGroupLeaf.TabPages(0).Control, OutlookBar)
                            Dim arrPrevButtons() As ButtonWithStyle = Nothing
                            arrPrevButtons = prevcurOutlookBar.ArrButtonWithStyle
                            ' This reads the last element, so it needs that bar to have at least
                            ' one button.
                            _prevButton = arrPrevButtons(arrPrevButtons.Length - 1)
                        End If
                        prevCurTabGroupLeaf = curTabGroupLeaf
                        indexBtn = iOption
                        ' The clicked button is left pushed, so after this method it is the only
                        ' sidebar button shown as selected.
                        arrButtons(iOption).Pushed = True
                        arrTextBox(iOption).BackColor = arrButtons(iOption).BackColor
                        ' After a bar's last button, the next button is the first one in the
                        ' following bar. After the last leaf, it wraps to FirstLeaf. For example,
                        ' Publish is followed by the Reports button.
                        If iOption + 1 < arrButtons.Length Then
                            _nextButton = arrButtons(iOption + 1)
                        Else
                            Dim prevnextCurTabGroupLeaf As TabGroupLeaf
                            prevnextCurTabGroupLeaf = TabbedGroups1.NextLeaf(curTabGroupLeaf)

                            If prevnextCurTabGroupLeaf Is Nothing Then
                                prevnextCurTabGroupLeaf = TabbedGroups1.FirstLeaf
                            End If
                            Dim nextcurOutlookBar As OutlookBar = CType(prevnextCurTabGroupLeaf.TabPages(0).Control, OutlookBar)

                            Dim arrNextButtons() As ButtonWithStyle = Nothing
                            arrNextButtons = nextcurOutlookBar.ArrButtonWithStyle

                            _nextButton = arrNextButtons(0)
                        End If
                    Else
                        arrButtons(iOption).Pushed = False
                        arrTextBox(iOption).BackColor = Color.White
                    End If
                Next
                ' Keeps the trail for the next bar's first-button case.
                prevTabGroupLeaf = curTabGroupLeaf
                curTabGroupLeaf = TabbedGroups1.NextLeaf(curTabGroupLeaf)
            Loop

            ' prevCurTabGroupLeaf is the leaf that held the clicked button. If no tag matched, it
            ' is Nothing and the error ends in the message box.
            CurOutlookBar = CType(prevCurTabGroupLeaf.TabPages(0).Control, OutlookBar)
            ' Opening that bar means that choosing a button, for example by clicking it
            ' programmatically, also shows its group.
            OnTitleClick(CurOutlookBar.TitleBar, EventArgs.Empty)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetButtonClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "File Tab Events "

    ''' <summary>
    ''' Runs for each tab control that TabbedGroups1 creates. It turns off the border pixel and
    ''' pulls the hosted control one pixel past every edge, so the bar fills the leaf without a
    ''' visible tab frame.
    ''' </summary>
    Private Sub TabbedGroups1_TabControlCreated(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal tc As Crownwood.DotNetMagic.Controls.TabControl) Handles TabbedGroups1.TabControlCreated
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        'OFFSET THE RESOURCES TAB (LAST TAB BUTTON) SO THAT WHEN PICKED, THE HANDBOOK TAB MAY BE ELIMINATED SO THAT THE RESOURCES TAB TAKES OVER AS WHOLE.
        '-----------------------------------------------------------------------------------------------------------------------------------------------------
        tc.IDEPixelBorder = False
        tc.ControlLeftOffset = -1
        tc.ControlRightOffset = -1
        tc.ControlTopOffset = -1
        tc.ControlBottomOffset = -1
    End Sub

    Private Sub TabPage1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Resize
        ' Keeps the group box centred whenever the page changes size.
        CentralizeGroupBox1()
    End Sub

    Private Sub quickStartToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quickStartToolStripButton.Click
        ' Restores the normal window view before switching tabs.
        MainWinBackToNormalView(False)
        ' Moving to index 3 first means setting index 0 is a real change and raises the tab
        ' change, even when the first tab was already selected.
        TabControl1.SelectedIndex = 3
        TabControl1.SelectedIndex = 0
        ' Calls the tree click handler directly to refresh what the first tab shows.
        TreeControl1_Click(sender, e)
    End Sub

    Private Sub policyTreePictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyTreePictureBox.Click
        ' Index 1 is the handbook tab, the same one the Policy Tree button selects.
        TabControl1.SelectedIndex = 1 'GO DIRECTLY TO PLCY TREE
    End Sub

    Private Sub policyTreePictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles policyTreePictureBox.MouseMove
        ' Cursor.Current shows a hand over the clickable picture only while the mouse moves. The
        ' handlers below do the same for the other pictures.
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub newOpenPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles newOpenPictureBox.MouseMove
        ' The same hand cursor for the new/open picture.
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub reportsPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles reportsPictureBox.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub resourceLibraryPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles resourceLibraryPictureBox.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub programOptionsPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles programOptionsPictureBox.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub terminologyPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles terminologyPictureBox.MouseMove
        ' The same hand cursor for the terminology picture.
        Cursor.Current = Cursors.Hand
    End Sub

#End Region

End Class
