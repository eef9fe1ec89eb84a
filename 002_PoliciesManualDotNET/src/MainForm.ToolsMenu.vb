Option Strict Off
Option Explicit On

Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports System.Data
Imports System.Drawing
Imports SubSystems.TE
Imports System.IO

Imports System.Threading


Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Opens the employee chooser with the current modified-by text, so the dialog can show the
    ''' present choice. On OK, only the first entry in ListView1 is used.
    ''' </summary>
    Private Sub modByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modByEmpListButton.Click
        Dim SelEmpForm As New ChooseEmployeeForm
        SelEmpForm.MainForm = Me
        SelEmpForm.TextFieldType = ChooseEmployeeForm.FieldType.ModifiedBy
        SelEmpForm.CurEmployeesInTxBox = modifiedByTextBox.Text.Trim
        If SelEmpForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' If the chooser returns OK with an empty list, the text box keeps its old value, but
            ' the heading is still saved below.
            If SelEmpForm.ListView1.Items.Count > 0 Then
                modifiedByTextBox.Text = SelEmpForm.ListView1.Items(0).Text
            End If
            ' Saves the heading of whichever policy CurPolicyTreeId names, so the edited text box
            ' is written at once and not only when the node changes.
            Me._policyTree.SaveHeadingInfo(_policyTree.CurPolicyTreeId, False)
        End If
    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button. Process.Start opens the help file with
    ''' its associated shell program; if the file is not in the startup folder, the click does
    ''' nothing and shows no message.
    ''' </summary>
    Private Sub helpPdfToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helpPdfToolStripMenuItem.Click, HelpToolStripButton.Click
        If File.Exists(Path.Combine(Application.StartupPath, ProdHelpFile)) Then
            System.Diagnostics.Process.Start(Path.Combine(Application.StartupPath, ProdHelpFile))
        End If
    End Sub

    ''' <summary>
    ''' Requires the admin password first. The dialog result is not checked, so the tree is reloaded
    ''' and the selection cleared however the dialog was closed.
    ''' </summary>
    Private Sub RemoveAllPoliciesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllPoliciesToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        Dim rapForm As New RemoveAllPoliciesForm
        rapForm.MainForm = Me
        rapForm.ShowDialog()
        Me._policyTree.RefreshPolicyTree()
        ' Setting the current id to 0 and selecting node -1 leaves no policy open after the
        ' reload, so no later save is applied to an id that may have been removed.
        Me._policyTree.CurPolicyTreeId = 0
        Me._policyTree.SelectNode(-1)
    End Sub

    Private Sub UserGuideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserGuideToolStripMenuItem.Click
        Dim userGuideForm As New frmUserGuide
        userGuideForm.MainForm = Me
        userGuideForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Works like modByEmpListButton_Click but for the created-by field; only the first chosen
    ''' employee is kept, and the heading is saved on every OK.
    ''' </summary>
    Private Sub creByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles creByEmpListButton.Click
        Dim SelEmpForm As New ChooseEmployeeForm
        SelEmpForm.MainForm = Me
        SelEmpForm.TextFieldType = ChooseEmployeeForm.FieldType.CreatedBy
        SelEmpForm.CurEmployeesInTxBox = createdByTextBox.Text.Trim
        If SelEmpForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If SelEmpForm.ListView1.Items.Count > 0 Then
                createdByTextBox.Text = SelEmpForm.ListView1.Items(0).Text
            End If
            Me._policyTree.SaveHeadingInfo(_policyTree.CurPolicyTreeId, False)
        End If
    End Sub

    ''' <summary>
    ''' Demo builds start Timer6 and return before anything is saved. Otherwise the open policy is
    ''' saved first, so the export works from stored data and not from edits still on screen.
    ''' </summary>
    Private Sub ExportPoliciesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPoliciesToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        Try
            If Me._policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
            End If
            ' Or evaluates both sides, and a zero for either program blocks the feature; for
            ' example, Excel found but Word at 0 still shows the message and returns.
            If excelVersion = 0 Or wordVersion = 0 Then
                MessageBox.Show("There is no Microsoft Office application installed on the computer." +
                vbCrLf + "Please, install Microsoft Office 2000 or later first in order to use this feature.",
                ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim exportSheetsForm As New ExportPoliciesForm
            ' Empties the shared temporary Tern before the export dialog opens, so no content left
            ' from an earlier use of this buffer carries into the export.
            _tempTern.Data = String.Empty
            exportSheetsForm.MainForm = Me
            ' InitTabPageIndex picks which tab the dialog shows first.
            exportSheetsForm.InitTabPageIndex = 0  '''The tab page tab index at tabPage0 is 0
            exportSheetsForm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExportSheetsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as the export handler: demo gate, save the current node, then require both
    ''' Office version numbers to be nonzero.
    ''' </summary>
    Private Sub ImportPoliciesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPoliciesToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        Try
            If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
            End If

            If excelVersion = 0 Or wordVersion = 0 Then
                MessageBox.Show("There is no Microsoft Office application installed on the computer." +
                vbCrLf + "Please, install Microsoft Office 2000 or later first in order to use this feature.",
                ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim importSheetsForm As New ImportPoliciesForm
            importSheetsForm.MainForm = Me
            importSheetsForm.InitTabPageIndex = 0     '''The tab page tab index at tabPage0 is 0
            importSheetsForm.ShowDialog()
            ' Resets CurPolicyTreeId to 0 and then reopens the selected node, the same order
            ' applyItButton_Click uses, so the displayed policy is loaded again after the import
            ' dialog closes.
            _policyTree.CurPolicyTreeId = 0
            _policyTree.OpenSelectedTreeNode(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ImportSheetsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so other code can trigger it as well as the button. It clears the body-text style
    ''' modified flag first, then zeroes the current id and reopens the selected node.
    ''' </summary>
    Public Sub applyItButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles applyItButton.Click
        _policyTree.ResetBodyTextStyleModified()
        _policyTree.CurPolicyTreeId = 0
        _policyTree.OpenSelectedTreeNode(True)
    End Sub

    ''' <summary>
    ''' Works as a one-shot: the timer turns itself off first, so each Enabled = True from a
    ''' notification or compliance handler gives exactly one compile-and-send, run after that
    ''' handler has returned.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        Timer7.Enabled = False
        Dim handbookToEmail As Handbook
        Dim isUsingWebApproval As Boolean = IsWebApprovalActivated()
        Dim dashboardCompany As String
        Dim dashboardUser As String = ""
        Dim dashboardPwd As String = ""
        dashboardCompany = ""
        ' The dashboard user, password and company are filled in through
        ' CheckDashboardAuthentication only when web approval is active; otherwise the email
        ' object gets empty strings and a false flag.
        If isUsingWebApproval Then
            CheckDashboardAuthentication(dashboardUser, dashboardPwd, dashboardCompany)
        End If
        handbookToEmail = New Handbook
        handbookToEmail.MainForm = Me
        ' The policy tree gets the same ArrayList that holds what to email, so CompileToEmail
        ' builds exactly the policies chosen in the dialog.
        _policyTree.WhatToCompileArr = _whatToEmailArr
        handbookToEmail.CompileToEmail()
        ' The email is built only when drafting succeeded; a failed compile ends the tick with no
        ' message from this method.
        If handbookToEmail.IsDraftingSuccessful Then
            Dim SendEmailInst As New Email
            SendEmailInst.MainForm = Me
            SendEmailInst.WhomToEmailArr = _whomToEmailArr
            SendEmailInst.WhatToEmailArr = _whatToEmailArr
            SendEmailInst.DashboardUser = dashboardUser
            SendEmailInst.DashboardPwd = dashboardPwd
            SendEmailInst.DashboardCompany = dashboardCompany
            SendEmailInst.isUsingWebApproval = isUsingWebApproval
            ' Each message gets its own id from GetUniqueIdForEmail, which is passed straight into
            ' message creation.
            SendEmailInst.CreateEmailMessageWithAttachment(SendEmailInst.GetUniqueIdForEmail())
        End If
    End Sub

    ''' <summary>
    ''' Requires the admin password, saves the open policy so the versioning dialog sees current
    ''' data, then shows the dialog.
    ''' </summary>
    Private Sub PolicyVersionControlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolicyVersionControlToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        If Me._policyTree.SaveCurrentTreeNode(False, Nothing) Then
            Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
        End If
        Dim policyVersioningForm As New PolicyVersioningForm
        policyVersioningForm.MainForm = Me
        policyVersioningForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same gate and save step as version control, then shows the policy log.
    ''' </summary>
    Private Sub PolicyLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolicyLogToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        If Me._policyTree.SaveCurrentTreeNode(False, Nothing) Then
            Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
        End If
        Dim policyLogFm As New PolicyLogForm
        policyLogFm.MainForm = Me
        policyLogFm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Requires the admin password and saves pending edits. The tag links on policies are resynced
    ''' only when the tag editor returns OK, because cancelling leaves the tag list unchanged.
    ''' </summary>
    Private Sub EditTagsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTagsToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        If Me._policyTree.SaveCurrentTreeNode(False, Nothing) Then
            Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
        End If
        Dim AeefrmForm As New EditTagsForm
        AeefrmForm.MainForm = Me
        If AeefrmForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            TagTree.SyncBetweenTagsAndPolicyTreeTags(Me)
        End If
    End Sub

    ''' <summary>
    ''' The dialog is seeded with the tag id list kept in tagsTextBox.Tag. On OK, the box text is
    ''' rebuilt as names joined by "/" (for example, items A then B give "A/B"), and the Tag is
    ''' replaced by a new list of the matching integer ids in the same order.
    ''' </summary>
    Private Sub tagButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tagButton.Click
        Dim AtfForm As New AssignToTagsForm
        AtfForm.MainForm = Me
        AtfForm.TagsArrayList = CType(tagsTextBox.Tag, ArrayList)
        If AtfForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim tagsArrayList As New ArrayList
            tagsTextBox.Text = String.Empty
            For index As Integer = 0 To AtfForm.ListView2.Items.Count - 1
                If index = 0 Then
                    tagsTextBox.Text += AtfForm.ListView2.Items(index).Text
                Else
                    tagsTextBox.Text += "/" + AtfForm.ListView2.Items(index).Text
                End If
                ' Each ListView2 item carries its tag id in its own Tag, converted here with CInt,
                ' so the Tag list and the displayed names stay aligned by index.
                tagsArrayList.Add(CInt(AtfForm.ListView2.Items(index).Tag))
            Next
            tagsTextBox.Tag = tagsArrayList
            ' Saves the heading right away so the new tag list is stored for the current policy.
            Me._policyTree.SaveHeadingInfo(Me._policyTree.CurPolicyTreeId, False)
        End If
    End Sub

#Region "ToolStrip General"

    ''' <summary>
    ''' Shows only the policy tree, reloads it in full, and clears the selection; used both when
    ''' arrange-by is reset to All and when the search panel is closed.
    ''' </summary>
    Private Sub BackToAllPolicyTree()
        SplitContainer5.Panel1Collapsed = True 'Arrange by
        SplitContainer5.Panel2Collapsed = False  'Policy tree
        Me._policyTree.RefreshPolicyTree()
        Me._policyTree.SelectNode(-1)
    End Sub

    ''' <summary>
    ''' Index 0 returns to the full tree. Indexes 1 to 5 hide the policy tree and refill
    ''' TreeControl3 with groups of the matching ArrangeType; for example, index 2 builds one node
    ''' per tag. Any other index, such as -1 with nothing selected, only shows TmpBPanel.
    ''' </summary>
    Private Sub arrangeByComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles arrangeByComboBox.DropDownClosed
        TmpBPanel.Visible = True

        If arrangeByComboBox.SelectedIndex = 0 Then  'All
            BackToAllPolicyTree()
        ElseIf arrangeByComboBox.SelectedIndex = 1 Then  'Whom to Apply
            SplitContainer5.Panel1Collapsed = False 'Arrange by
            SplitContainer5.Panel2Collapsed = True  'Policy tree
            ArrangeBy.RefreshTreeControl(Me, TreeControl3, ArrangeBy.ArrangeType.WhomToApply)
        ElseIf arrangeByComboBox.SelectedIndex = 2 Then ' Tags
            SplitContainer5.Panel1Collapsed = False 'Arrange by
            SplitContainer5.Panel2Collapsed = True  'Policy tree
            ArrangeBy.RefreshTreeControl(Me, TreeControl3, ArrangeBy.ArrangeType.Tags)
        ElseIf arrangeByComboBox.SelectedIndex = 3 Then 'Created by
            SplitContainer5.Panel1Collapsed = False 'Arrange by
            SplitContainer5.Panel2Collapsed = True  'Policy tree
            ArrangeBy.RefreshTreeControl(Me, TreeControl3, ArrangeBy.ArrangeType.CreatedBy)
        ElseIf arrangeByComboBox.SelectedIndex = 4 Then 'Modified by
            SplitContainer5.Panel1Collapsed = False 'Arrange by
            SplitContainer5.Panel2Collapsed = True  'Policy tree
            ArrangeBy.RefreshTreeControl(Me, TreeControl3, ArrangeBy.ArrangeType.ModifiedBy)
        ElseIf arrangeByComboBox.SelectedIndex = 5 Then 'Approved by
            SplitContainer5.Panel1Collapsed = False 'Arrange by
            SplitContainer5.Panel2Collapsed = True  'Policy tree
            ArrangeBy.RefreshTreeControl(Me, TreeControl3, ArrangeBy.ArrangeType.ApprovedBy)
        End If
    End Sub

    ''' <summary>
    ''' Shows both panels side by side and reloads the policy tree with only the policies in the
    ''' chosen group. For whom-to-apply and tags, the node Tag holds a numeric id placed directly
    ''' into the query; for the three person fields it holds a name used as a quoted value.
    ''' </summary>
    Private Sub TreeControl3_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl3.AfterSelect
        TmpBPanel.Visible = True
        SplitContainer5.Panel1Collapsed = False 'Arrange by
        SplitContainer5.Panel2Collapsed = False  'Policy tree

        ' When All is selected, no grouping tree is in use, so only the panel changes above apply.
        If arrangeByComboBox.SelectedIndex = 0 Then  'All
        ElseIf arrangeByComboBox.SelectedIndex = 1 Then  'Whom to apply
            ' Both join queries return exactly PolicyTreeID, PolicyName, NodeType and EvalShow;
            ' any new query passed to RefreshPolicyTree should return at least these columns.
            Dim sql As String = "SELECT PolicyTree.PolicyTreeID AS PolicyTreeID, PolicyTree.PolicyName AS PolicyName, PolicyTree.NodeType AS NodeType, PolicyTree.EvalShow AS EvalShow FROM PolicyTree "
            sql += "INNER JOIN PolicyTreeEmployeeTree "
            sql += "ON PolicyTree.PolicyTreeID = PolicyTreeEmployeeTree.PolicyTreeID "
            sql = sql + "WHERE PolicyTreeEmployeeTree.EmployeeTreeID = " & e.Node.Tag & " "
            ' Deleted = False leaves out policies that are only flagged as deleted, and ordering
            ' by id keeps the rebuilt tree in a stable order.
            sql += "AND PolicyTree.Deleted = False "
            sql += "ORDER BY PolicyTreeEmployeeTree.PolicyTreeID ASC"

            Dim policyDatatable As DataTable = _pmFile.Database.ExecuteReader(sql)
            Me._policyTree.RefreshPolicyTree(policyDatatable)
            ' No policy is current after the tree is rebuilt, so a following save does not go to a
            ' policy that may no longer be listed.
            Me._policyTree.CurPolicyTreeId = 0
        ElseIf arrangeByComboBox.SelectedIndex = 2 Then ' Tags
            Dim sql As String = "SELECT PolicyTree.PolicyTreeID AS PolicyTreeID, PolicyTree.PolicyName AS PolicyName, PolicyTree.NodeType AS NodeType, PolicyTree.EvalShow AS EvalShow FROM PolicyTree "
            sql += "INNER JOIN PolicyTreeTags "
            sql += "ON PolicyTree.PolicyTreeID = PolicyTreeTags.PolicyTreeID "
            sql = sql + "WHERE PolicyTreeTags.TagsID = " & e.Node.Tag & " "
            sql += "AND PolicyTree.Deleted = False "
            sql += "ORDER BY PolicyTreeTags.PolicyTreeID ASC"

            Dim policyDatatable As DataTable = _pmFile.Database.ExecuteReader(sql)
            Me._policyTree.RefreshPolicyTree(policyDatatable)
            Me._policyTree.CurPolicyTreeId = 0
        ElseIf arrangeByComboBox.SelectedIndex = 3 Then 'Created by
            Dim sql As String = "SELECT * FROM PolicyTree "
            ' Single quotes in the name are doubled so it fits inside the quoted value; for
            ' example, a'b becomes 'a''b'.
            sql += "WHERE CreatedBy = '" + e.Node.Tag.ToString.Replace("'", "''") + "' "
            sql += "AND Deleted = False "
            sql += "ORDER BY PolicyTreeID ASC"
            Dim policyDatatable As DataTable = _pmFile.Database.ExecuteReader(sql)
            Me._policyTree.RefreshPolicyTree(policyDatatable)
            Me._policyTree.CurPolicyTreeId = 0
        ElseIf arrangeByComboBox.SelectedIndex = 4 Then ' Modified by
            Dim sql As String = "SELECT * FROM PolicyTree "
            sql += "WHERE ModifiedBy = '" + e.Node.Tag.ToString.Replace("'", "''") + "' "
            sql += "AND Deleted = False "
            sql += "ORDER BY PolicyTreeID ASC"
            Dim policyDatatable As DataTable = _pmFile.Database.ExecuteReader(sql)
            Me._policyTree.RefreshPolicyTree(policyDatatable)
            Me._policyTree.CurPolicyTreeId = 0
        ElseIf arrangeByComboBox.SelectedIndex = 5 Then ' Approved by
            Dim sql As String = "SELECT * FROM PolicyTree "
            sql += "WHERE ApprovedBy = '" + e.Node.Tag.ToString.Replace("'", "''") + "' "
            sql += "AND Deleted = False "
            sql += "ORDER BY PolicyTreeID ASC"
            Dim policyDatatable As DataTable = _pmFile.Database.ExecuteReader(sql)
            Me._policyTree.RefreshPolicyTree(policyDatatable)
            Me._policyTree.CurPolicyTreeId = 0
        End If
    End Sub

    ''' <summary>
    ''' Handles both close buttons. It hides the search panel, clears the search/arrange state,
    ''' returns to the full tree, and turns the policy menu, split button and tree context menu back
    ''' on.
    ''' </summary>
    Private Sub ButtonWithStyle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWithStyle1.Click, ButtonWithStyle2.Click
        SplitContainer4.Panel1Collapsed = True
        _searchArrangeByState = SearchArrangeByState.None
        BackToAllPolicyTree()
        PolicyToolStripMenuItem.Enabled = True
        policyToolStripSplitButton.Enabled = True
        policyTreeContextMenuStrip.Enabled = True
    End Sub

    Private Sub searchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles searchButton.Click
        TmpBPanel.Visible = True
        ' Scope index 0 searches titles and 1 searches full text; any other index does nothing
        ' beyond showing TmpBPanel. The search word is trimmed first, so leading or trailing
        ' spaces do not change the result.
        If searchScopeComboBox.SelectedIndex = 0 Then
            Me._policyTree.SearchHandbook(Policies_Manual_DotNET.PolicyTree.SearchScope.Title, Me.searchWordTextBox.Text.Trim())
        ElseIf searchScopeComboBox.SelectedIndex = 1 Then
            Me._policyTree.SearchHandbook(Policies_Manual_DotNET.PolicyTree.SearchScope.FullText, Me.searchWordTextBox.Text.Trim())
        End If
    End Sub

    Private Sub searchWordTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles searchWordTextBox.KeyDown
        ' Enter goes through PerformClick, so the keyboard and the button follow the same search
        ' path.
        If e.KeyCode = Keys.Enter Then searchButton.PerformClick()
    End Sub

    ''' <summary>
    ''' The dialog is seeded with the list kept in whomToApplyTextBox.Tag. The text box and Tag are
    ''' replaced only when the dialog returns a non-Nothing list, but the heading is saved on every
    ''' OK.
    ''' </summary>
    Private Sub whomToApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles whomToApplyButton.Click
        Dim sefForm As New SelectEmployeesForm
        sefForm.MainForm = Me
        sefForm.WhomToApply = CType(whomToApplyTextBox.Tag, ArrayList)
        If sefForm.ShowDialog = DialogResult.OK Then
            If Not sefForm.WhomToApply Is Nothing Then
                whomToApplyTextBox.Text = String.Empty
                ' Names are joined with "/", the same way as tags; for example, names X and Y give
                ' "X/Y".
                For index As Integer = 0 To sefForm.WhomToApplyNames.Count - 1
                    If index = 0 Then
                        whomToApplyTextBox.Text += sefForm.WhomToApplyNames.Item(index).ToString
                    Else
                        whomToApplyTextBox.Text += "/" + sefForm.WhomToApplyNames.Item(index).ToString
                    End If
                Next
                whomToApplyTextBox.Tag = sefForm.WhomToApply
            End If
            Me._policyTree.SaveHeadingInfo(_policyTree.CurPolicyTreeId, False)
        End If
    End Sub

    ''' <summary>
    ''' Moves to the previous sibling of the selected node; with no selection, or on the first
    ''' sibling, nothing happens.
    ''' </summary>
    Private Sub goBackwardToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goBackwardToolStripButton.Click
        If (Not TreeControl1.SelectedNode Is Nothing) AndAlso (Not TreeControl1.SelectedNode.PreviousNode Is Nothing) Then
            TreeControl1.SelectedNode.PreviousNode.Select()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next sibling; with no selection, or on the last sibling, nothing happens.
    ''' </summary>
    Private Sub goForwardToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goForwardToolStripButton.Click
        If (Not TreeControl1.SelectedNode Is Nothing) AndAlso (Not TreeControl1.SelectedNode.NextNode Is Nothing) Then
            TreeControl1.SelectedNode.NextNode.Select()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sends the product title, edition code and running version to the update check. An update is
    ''' installed through ExecuteUpdate with the assembly name and version; otherwise a message says
    ''' none is available.
    ''' </summary>
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        _updateClient = New clsOnlineUpdateClient()

        If _updateClient.UpdateExists(_activationInst.MyProdInfo.ProductTitle, _activationInst.MyProdInfo.EditionCode, My.Application.Info.Version.ToString) Then
            _updateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
        Else
            MessageBox.Show("No updates available.", _activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#Region "Drafting-Once for all Employees"

    ''' <summary>
    ''' End stops the process at once, so form closing events and other cleanup handlers in this
    ''' window do not run when the update client asks to end.
    ''' </summary>
    Private Sub _updateClient_endall() Handles _updateClient.endall
        End
    End Sub


    ''' <summary>
    ''' Demo builds start Timer6 and return. Without Outlook the feature stops with a message. The
    ''' open handbook is then written to CompiledPoliciesPath, and the send dialog is shown only if
    ''' that write reports success and the file exists.
    ''' </summary>
    Private Sub emailHandbookToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emailHandbookToolStripButton.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        Try
            If outlookVersion = 0 Then
                MessageBox.Show("There is no Microsoft Outlook application installed on the computer." +
                vbCrLf + "Please, install Microsoft Outlook 2000 or later first in order to use this feature.",
                ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' The output format is set on Tern1 before SaveTerFile, so the file at
            ' CompiledPoliciesPath is written in that format.
            Tern1.TerSetOutputFormat(2)
            If Tern1.SaveTerFile(CompiledPoliciesPath) Then
                If File.Exists(CompiledPoliciesPath) Then
                    Dim wegForm As New SendEmailForm2
                    wegForm.MainForm = Me
                    wegForm.PopulateTreeControl1_1()

                    ' The selection tree is filled before the dialog is shown; if it has no nodes,
                    ' the user is told and the dialog never opens.
                    If wegForm.TreeControl1.Nodes.Count = 0 Then
                        MessageBox.Show("Please, select the policies you would like to email.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return
                    End If
                    If wegForm.ShowDialog = DialogResult.OK Then
                        ' Stops before building the message when none of the chosen recipients has
                        ' an email address.
                        If Email.EmailAddressExistsInWhomToEmail(wegForm.WhomToEmailArr) = False Then
                            MessageBox.Show("No email address exists!", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Return
                        End If

                        ' Unlike Timer7_Tick, this path sets no dashboard or web-approval values
                        ' on the email object.
                        Dim emailInst As New Email
                        emailInst.MainForm = Me
                        emailInst.WhomToEmailArr = wegForm.WhomToEmailArr
                        emailInst.WhatToEmailArr = wegForm.WhatToEmailArr
                        emailInst.CreateEmailMessageWithAttachment(emailInst.GetUniqueIdForEmail())
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in emailHandbookToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The demo check comes before the admin password, so demo users are never asked for it.
    ''' Pending edits are saved before the dialog opens.
    ''' </summary>
    Private Sub NotificationGeneralToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationGeneralToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If isValidAdminPassword() = False Then Return
        Try
            If Me._policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
            End If
            Dim NotGenForm2 As New NotificationGeneralForm
            NotGenForm2.MainForm = Me
            NotGenForm2.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ManualComplianceToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Has no demo or password gate, and the dialog is not given MainForm, unlike the other dialogs
    ''' here.
    ''' </summary>
    Private Sub UnderstandingEmployeesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnderstandingEmployeesToolStripMenuItem.Click
        Try
            If Me._policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
            End If
            Dim UnderForm As New UnderstandingEmployeesForm
            UnderForm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UnderstandingEmployeesToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' On OK the chosen content and recipients are stored and Timer7 is started; the compile and
    ''' send happen on the timer tick after this handler returns.
    ''' </summary>
    Private Sub NotificationViaEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationViaEmailToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If isValidAdminPassword() = False Then Return
        Try
            If Me._policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
            End If
            Dim NotViaEmailForm As New NotificationViaEmailForm
            NotViaEmailForm.MainForm = Me
            If NotViaEmailForm.ShowDialog = DialogResult.OK Then
                _whatToEmailArr = NotViaEmailForm.WhatToNotifyArr
                _whomToEmailArr = NotViaEmailForm.WhomToNotifyArr
                Timer7.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NotificationViaEmailToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the progress panel centered; for example, a 801x600 TmpPanel with a 300x50 progress
    ''' panel gives (501/2, 550/2) = (250.5, 275), and CInt rounds 250.5 to the even value 250.
    ''' </summary>
    Private Sub TmpPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmpPanel.Resize
        ProgressBarPanel.Location = New System.Drawing.Point(CInt((TmpPanel.Width - ProgressBarPanel.Width) / 2), CInt((TmpPanel.Height - ProgressBarPanel.Height) / 2))
    End Sub

    ''' <summary>
    ''' Requires the admin password before the email body text options can be changed.
    ''' </summary>
    Private Sub EmailBodyTextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailBodyTextToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        Dim optEmBoTe As New OptionEmailBodyTextForm
        optEmBoTe.MainForm = Me
        optEmBoTe.ShowDialog()
    End Sub

    ''' <summary>
    ''' The stored flag changes only on OK with one of the two radio buttons checked, but the image
    ''' is applied to all four controls every time, even after Cancel. A missing treeback.jpg makes
    ''' Image.FromFile throw, and the error is shown by the Catch below.
    ''' </summary>
    Private Sub TreeViewBackgroundToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeViewBackgroundToolStripMenuItem.Click
        If isValidAdminPassword() = False Then Return
        Try
            Dim optionTreeViewBGI As New OptionTreeViewBackGroundImageForm
            If optionTreeViewBGI.ShowDialog = DialogResult.OK Then
                If optionTreeViewBGI.RadioButton1.Checked Then
                    GlobalINIInst.UseBackGroundImageForTreeView = True
                ElseIf optionTreeViewBGI.RadioButton2.Checked Then
                    GlobalINIInst.UseBackGroundImageForTreeView = False
                End If
            End If
            ' Stays Nothing when the option is off, which clears the background on all four
            ' controls.
            Dim treeViewBGI As Image = Nothing
            If GlobalINIInst.UseBackGroundImageForTreeView = True Then
                treeViewBGI = Image.FromFile(Path.Combine(Application.StartupPath, "Images", "treeback.jpg"))
            End If

            Panel2.BackgroundImage = treeViewBGI
            TreeControl3.BackgroundImage = treeViewBGI
            Panel7.BackgroundImage = treeViewBGI
            TreeControl1.BackgroundImage = treeViewBGI
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeViewBackgroundToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both compliance menu items and picks the first tab from the sender's name. Pending
    ''' edits are saved first, and tick marks left from the last showing are cleared before the
    ''' reused form opens.
    ''' </summary>
    Private Sub ViewComplianceByPoliciesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewComplianceByPoliciesToolStripMenuItem.Click, ViewComplianceByEmployeesToolStripMenuItem.Click

        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        Try
            If Me._policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                Me._policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(Me._policyTree.CurPolicyTreeId)
            End If

            If _viewCompliance Is Nothing Then
                _viewCompliance = New ViewComplianceForm
            ElseIf _viewCompliance.IsDisposed Then
                _viewCompliance = New ViewComplianceForm
            End If
            _viewCompliance.MainForm = Me

            ' The cast holds because only the two menu items are wired to this handler; the name
            ' comparison ignores case.
            Dim mi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If String.Compare(mi.Name, "ViewComplianceByPoliciesToolStripMenuItem", True) = 0 Then
                _viewCompliance.InitialTabpageIndex = 0
            ElseIf String.Compare(mi.Name, "ViewComplianceByEmployeesToolStripMenuItem", True) = 0 Then
                _viewCompliance.InitialTabpageIndex = 1
            End If

            _viewCompliance.ClearTicksInDataGridViews()

            ' On OK the form's chosen content and recipients replace the stored email lists, and
            ' Timer7 is started to compile and send them.
            If _viewCompliance.ShowDialog = Windows.Forms.DialogResult.OK Then
                _whatToEmailArr = _viewCompliance.WhatToEmailArr
                _whomToEmailArr = _viewCompliance.WhomToEmailArr
                Timer7.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ViewComplianceToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
