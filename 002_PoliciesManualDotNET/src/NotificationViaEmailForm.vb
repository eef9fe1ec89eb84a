#Region "Imports"
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Controls
#End Region

''' <summary>
''' Keeps the chosen policies and employees between page changes and hands them to the caller once
''' the dialog closes with OK. The MainForm property must be set before the form loads, because both
''' trees are filled from it during Load. The inner TabControl2 has its tabs hidden, so pages change
''' only through the link labels and the Back and Next buttons, and each forward move re-reads the
''' check marks.
''' </summary>
Public Class NotificationViaEmailForm

#Region "Class Member Declarations"
    ''' <summary>
    ''' Source of the policy database, the policy tree builder and the product title used in message
    ''' boxes.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Rows of PolicyTree, kept only so that a checked tree node can be looked up again by its
    ''' PolicyTreeID when the selection is collected.
    ''' </summary>
    Private _policyTreeDataTable As DataTable
    ''' <summary>
    ''' Rows of EmployeeTree, used by TraverseTreeControl2 to turn a checked node's EmployeeTreeId
    ''' into a name and email.
    ''' </summary>
    Private _employeeTreeDataTable As DataTable
    ''' <summary>
    ''' Both lists stay Nothing until the handlers for steps 3 and 4 build them. Each is replaced by
    ''' a new ArrayList on every pass, never appended to.
    ''' </summary>
    Private _whatToNotifyArr, _whomToNotifyArr As ArrayList
    ''' <summary>
    ''' Guards for the two AfterCheck handlers. Setting Checked on other nodes from inside a handler
    ''' can raise AfterCheck again, and while the flag is True those nested calls do nothing. There
    ''' is one flag per tree, so the two trees never block each other.
    ''' </summary>
    Dim _afterCheckDisalbled1, _afterCheckDisalbled2 As Boolean
#End Region

    ''' <summary>
    ''' Holds one PolicyTree.PolicyStatus per checked policy node, in tree order. Read it only after
    ''' the dialog returns OK.
    ''' </summary>
    Public ReadOnly Property WhatToNotifyArr() As ArrayList
        Get
            Return _whatToNotifyArr
        End Get
    End Property
    ''' <summary>
    ''' Each element is a Dictionary(Of String, String) with the keys EmployeeTreeID, FullName and
    ''' Email.
    ''' </summary>
    Public ReadOnly Property WhomToNotifyArr() As ArrayList
        Get
            Return _whomToNotifyArr
        End Get
    End Property
    ''' <summary>
    ''' Must be assigned before Show or ShowDialog. Otherwise the Load handler's
    ''' PopulateTreeControl1 fails on _mainForm, and the error only appears in a message box.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ' form load
    Private Sub NotificationViaEmailForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure here, including a missing MainForm or a database error, is shown in a
        ' message box and the form still opens, possibly with empty trees.
        Try
            Me.Text = "Notification [Via Email]"

            ' The designer sets AutoScaleMode to None, so the fixed width of the step list is
            ' scaled here by hand against the 96 DPI baseline. For example, at GCurDpi 120 the
            ' value is 170 * 1.25 = 212.5, and CInt rounds half to even, giving 212.
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.SplitterDistance * (GCurDpi / 96))
            SplitContainer1.BackColor = Color.FromArgb(191, 219, 255)

            SplitContainer2.BackColor = Color.FromArgb(191, 219, 255)

            ' Hiding the tabs leaves the link labels and buttons as the only way to move between
            ' pages, so every move passes through the checks in those handlers.
            TabControl2.HideTabsMode = HideTabsModes.HideAlways

            ' TreeControl1 and TreeControl2 are the two trees the user checks, and they get
            ' identical settings. TreeControl3 and TreeControl4 below only display the final
            ' lists.
            TreeControl1.BorderStyle = TreeBorderStyle.None
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.Nowhere
            TreeControl1.CheckStates = 1
            TreeControl1.IgnoreEnsureDisplayedH = True
            TreeControl1.SelectMode = SelectMode.Multiple

            TreeControl2.BorderStyle = TreeBorderStyle.None
            TreeControl2.AutoEdit = False
            TreeControl2.LineVisibility = LineBoxVisibility.Nowhere
            TreeControl2.CheckStates = 1
            TreeControl2.IgnoreEnsureDisplayedH = True
            TreeControl2.SelectMode = SelectMode.Multiple

            ' The review trees get neither CheckStates nor multiple selection. They are rebuilt as
            ' flat lists each time step 4 opens.
            TreeControl3.SetTreeControlStyle(7)
            TreeControl3.AutoEdit = False
            TreeControl3.LineVisibility = LineBoxVisibility.Nowhere
            TreeControl3.IgnoreEnsureDisplayedH = True
            TreeControl4.SetTreeControlStyle(7)
            TreeControl4.AutoEdit = False
            TreeControl4.LineVisibility = LineBoxVisibility.Nowhere
            TreeControl4.IgnoreEnsureDisplayedH = True

            ' Both trees must be filled before any step handler runs, since the traversals read
            ' their nodes and the DataTables loaded here.
            PopulateTreeControl1()
            PopulateTreeControl2()
            ' Called directly with Nothing arguments to show the intro page and set the bold step
            ' label. The handler never reads sender or e.
            introLinkLabel_LinkClicked(Nothing, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ManualComplianceForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' The DataTable and the visible tree are filled separately. The tree comes from the main
    ''' form's PolicyTree, and the table is only the lookup source for TraverseTreeControl1.
    ''' </summary>
    Private Sub PopulateTreeControl1()
        Dim sqlStr As String = "SELECT * FROM PolicyTree"
        _policyTreeDataTable = _mainForm.PMFile.Database.ExecuteReader(sqlStr)
        ' The whole tree is expanded so nested policies are visible for checking without opening
        ' folders.
        _mainForm.PolicyTree.RefreshPolicyTree(TreeControl1)
        TreeControl1.ExpandAll()
    End Sub
    ''' <summary>
    ''' The local EmployeeTree object only builds the nodes of TreeControl2 and is not kept. Only
    ''' the DataTable it was given survives, in _employeeTreeDataTable.
    ''' </summary>
    Private Sub PopulateTreeControl2()
        Dim sqlStr As String = "SELECT * FROM EmployeeTree ORDER BY NodeOrder ASC"
        Dim _employeeTree As EmployeeTree
        ' Rows come back in NodeOrder, which the EmployeeTree builder receives as is.
        _employeeTreeDataTable = BradanorCommData.EmpListDb.ExecuteReader(sqlStr)
        _employeeTree = New EmployeeTree(_employeeTreeDataTable, TreeControl2)
        _employeeTree.MainForm = _mainForm
        _employeeTree.RefreshEmployeeTreeForSendEmail()
    End Sub
    ''' <summary>
    ''' Expects _whatToNotifyArr to be filled already, which LinkLabel3_LinkClicked ensures.
    ''' Clearing first means entering step 4 again does not duplicate rows.
    ''' </summary>
    Private Sub PopulateTreeControl3()
        TreeControl3.Nodes.Clear()
        Dim i As Integer
        Dim _whatToNotify As PolicyTree.PolicyStatus
        ' Adds one top-level node per collected policy, showing only PolicyName. The version
        ' fields are kept in the list for the caller but are not displayed.
        For i = 0 To _whatToNotifyArr.Count - 1
            _whatToNotify = CType(_whatToNotifyArr(i), PolicyTree.PolicyStatus)
            Dim node As New Crownwood.DotNetMagic.Controls.Node()
            node.Text = _whatToNotify.PolicyName
            TreeControl3.Nodes.Add(node)
        Next
    End Sub
    ''' <summary>
    ''' Called right after PopulateTreeControl3 on entry to step 4. It is also cleared first, so the
    ''' list mirrors the current _whomToNotifyArr.
    ''' </summary>
    Private Sub PopulateTreeControl4()
        TreeControl4.Nodes.Clear()

        Dim _whomToNotify As Dictionary(Of String, String)
        For i As Integer = 0 To _whomToNotifyArr.Count - 1
            _whomToNotify = CType(_whomToNotifyArr(i), Dictionary(Of String, String))
            Dim node As New Crownwood.DotNetMagic.Controls.Node()
            ' The text takes the form "FullName [Email]". Both keys are always added by
            ' TraverseTreeControl2, so Item will find them.
            node.Text = _whomToNotify.Item("FullName") + " [" + _whomToNotify.Item("Email") + "]"
            TreeControl4.Nodes.Add(node)
        Next

    End Sub
    ' add all checked policies to arraylist
    Private Sub TraverseTreeControl1(Optional ByVal pNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        ' Recursive depth-first walk. With no argument it starts at the top-level nodes, and with
        ' a node it walks that node's children. The two branches differ only in which collection
        ' they loop over.
        Try
            Dim versionInfo As PolicyTree.PolicyStatus
            Dim policiesFound() As System.Data.DataRow
            Dim nodeInfo As PolicyTree.TNodeInfo
            ' The caller must replace _whatToNotifyArr before the top-level call, because this
            ' method only ever adds to it.
            If pNode Is Nothing Then
                Dim n As Integer
                For n = 0 To TreeControl1.Nodes.Count - 1
                    Dim md As Crownwood.DotNetMagic.Controls.Node = TreeControl1.Nodes(n)
                    If md.Checked = True Then
                        nodeInfo = CType(md.Tag, PolicyTree.TNodeInfo)
                        ' The NodeType string is compared case-insensitively with the name of
                        ' EnumNodeType.Policy. Checked nodes of any other type are passed over,
                        ' although their children are still visited.
                        If (String.Compare(nodeInfo.NodeType, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0) Then
                            ' The filter expression is built by concatenating the id. If no row
                            ' matches, the node is skipped quietly, and if several match, only the
                            ' first is used.
                            policiesFound = _policyTreeDataTable.Select("PolicyTreeID = " & nodeInfo.PolicyTreeID)
                            If policiesFound.GetLength(0) > 0 Then
                                ' The version numbers are not read straight from the row.
                                ' PolicyVersion.UpdateVersionFields derives them from it, and they
                                ' are then copied into the PolicyStatus.
                                versionInfo.PolicyTreeID = policiesFound(0).Item("PolicyTreeID")
                                versionInfo.PolicyName = policiesFound(0).Item("PolicyName")
                                Dim policyVersion As New PolicyVersion
                                policyVersion.UpdateVersionFields(policiesFound(0))
                                versionInfo.PolicyMajor = policyVersion.PolicyMajor
                                versionInfo.PolicyMinor = policyVersion.PolicyMinor
                                versionInfo.PolicyBuild = policyVersion.PolicyBuild
                                versionInfo.PolicyRevision = policyVersion.PolicyRevision
                                _whatToNotifyArr.Add(versionInfo)
                            End If
                        End If
                    End If
                    ' The walk descends into every node, checked or not. Results therefore come
                    ' out in preorder: a node before its children, siblings top to bottom.
                    TraverseTreeControl1(md)
                Next
            Else
                ' Each recursive call has its own Try. If one subtree throws, only that call's
                ' loop stops after its message box, and the caller moves on to the next sibling
                ' with the entries found so far.
                Dim n As Integer
                For n = 0 To pNode.Nodes.Count - 1
                    Dim md As Crownwood.DotNetMagic.Controls.Node = pNode.Nodes(n)
                    If md.Checked = True Then
                        nodeInfo = CType(md.Tag, PolicyTree.TNodeInfo)
                        If (String.Compare(nodeInfo.NodeType, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0) Then
                            policiesFound = _policyTreeDataTable.Select("PolicyTreeID = " & nodeInfo.PolicyTreeID)
                            If policiesFound.GetLength(0) > 0 Then
                                versionInfo.PolicyTreeID = policiesFound(0).Item("PolicyTreeID")
                                versionInfo.PolicyName = policiesFound(0).Item("PolicyName")
                                Dim policyVersion As New PolicyVersion
                                policyVersion.UpdateVersionFields(policiesFound(0))
                                versionInfo.PolicyMajor = policyVersion.PolicyMajor
                                versionInfo.PolicyMinor = policyVersion.PolicyMinor
                                versionInfo.PolicyBuild = policyVersion.PolicyBuild
                                versionInfo.PolicyRevision = policyVersion.PolicyRevision
                                _whatToNotifyArr.Add(versionInfo)
                            End If
                        End If

                    End If
                    TraverseTreeControl1(md)
                Next

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TraverseTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ' add all checked employees to arraylist
    Private Sub TraverseTreeControl2(Optional ByVal pNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        ' Mirrors TraverseTreeControl1 for the employee tree. It collects into _whomToNotifyArr,
        ' which the caller must have replaced beforehand.
        Try
            Dim employeesFound() As System.Data.DataRow
            Dim nodeInfo As EmployeeTree.EmpNodeInfo
            If pNode Is Nothing Then
                Dim _Item As Dictionary(Of String, String)
                Dim n As Integer
                For n = 0 To TreeControl2.Nodes.Count - 1
                    Dim md As Crownwood.DotNetMagic.Controls.Node = TreeControl2.Nodes(n)
                    If md.Checked = True Then
                        nodeInfo = CType(md.Tag, EmployeeTree.EmpNodeInfo)
                        ' Only nodes whose NodeType matches the name of EnumEmpNodeType.Employee,
                        ' compared case-insensitively, are collected. Checked group nodes are
                        ' passed over.
                        If (String.Compare(nodeInfo.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0) Then
                            employeesFound = _employeeTreeDataTable.Select("EmployeeTreeID = " & nodeInfo.EmployeeTreeId)
                            If employeesFound.GetLength(0) > 0 Then
                                _Item = New Dictionary(Of String, String)
                                _Item.Add("EmployeeTreeID", employeesFound(0).Item("EmployeeTreeID"))
                                ' ToString on a DBNull column gives an empty string. A missing
                                ' first or last name therefore leaves a lone leading or trailing
                                ' space instead of failing.
                                _Item.Add("FullName", employeesFound(0).Item("FirstName").ToString + " " + employeesFound(0).Item("LastName").ToString)
                                _Item.Add("Email", employeesFound(0).Item("Email").ToString)
                                _whomToNotifyArr.Add(_Item)
                            End If
                        End If
                    End If
                    ' Recursion runs for every node, so employees under unchecked parents are
                    ' still found.
                    TraverseTreeControl2(md)
                Next
            Else
                Dim _Item As Dictionary(Of String, String)
                Dim n As Integer
                For n = 0 To pNode.Nodes.Count - 1
                    Dim md As Crownwood.DotNetMagic.Controls.Node = pNode.Nodes(n)
                    If md.Checked = True Then
                        nodeInfo = CType(md.Tag, EmployeeTree.EmpNodeInfo)
                        If (String.Compare(nodeInfo.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0) Then
                            employeesFound = _employeeTreeDataTable.Select("EmployeeTreeID = " & nodeInfo.EmployeeTreeId)
                            If employeesFound.GetLength(0) > 0 Then
                                _Item = New Dictionary(Of String, String)
                                _Item.Add("EmployeeTreeID", employeesFound(0).Item("EmployeeTreeID"))
                                _Item.Add("FullName", employeesFound(0).Item("FirstName").ToString + " " + employeesFound(0).Item("LastName").ToString)
                                _Item.Add("Email", employeesFound(0).Item("Email").ToString)
                                _whomToNotifyArr.Add(_Item)
                            End If
                        End If
                    End If
                    TraverseTreeControl2(md)
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TraverseTreeControl2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Step 1. It never validates anything and hides the "All Employee" button, which is shown only
    ''' on step 3.
    ''' </summary>
    Private Sub introLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles introLinkLabel.LinkClicked
        Try
            TabControl2.SelectedIndex = 0

            ' Each step handler sets exactly one of the four labels to bold, marking the current
            ' step.
            introLinkLabel.Font = New Font(introLinkLabel.Font, FontStyle.Bold)
            LinkLabel1.Font = New Font(LinkLabel1.Font, FontStyle.Regular)
            LinkLabel2.Font = New Font(LinkLabel2.Font, FontStyle.Regular)
            LinkLabel3.Font = New Font(LinkLabel3.Font, FontStyle.Regular)

            btnSellAllEmp.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in introLinkLabel_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Step 2 needs no validation. The policy tree is always reachable.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            TabControl2.SelectedIndex = 1

            introLinkLabel.Font = New Font(introLinkLabel.Font, FontStyle.Regular)
            LinkLabel1.Font = New Font(LinkLabel1.Font, FontStyle.Bold)
            LinkLabel2.Font = New Font(LinkLabel2.Font, FontStyle.Regular)
            LinkLabel3.Font = New Font(LinkLabel3.Font, FontStyle.Regular)

            btnSellAllEmp.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel1_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Step 3 can be entered only when at least one policy node is checked. This handler is also
    ''' the Back target from step 4, so the policy check runs again there.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            ' A new list on each pass, so unchecking a policy and returning here drops it.
            _whatToNotifyArr = New ArrayList
            TraverseTreeControl1()
            ' On failure the page, the fonts and the button visibility stay as they were.
            If _whatToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select policies.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' Index 2 is the third page in TabControl2's TabPages order, "Select Employees".
            TabControl2.SelectedIndex = 2

            introLinkLabel.Font = New Font(introLinkLabel.Font, FontStyle.Regular)
            LinkLabel1.Font = New Font(LinkLabel1.Font, FontStyle.Regular)
            LinkLabel2.Font = New Font(LinkLabel2.Font, FontStyle.Bold)
            LinkLabel3.Font = New Font(LinkLabel3.Font, FontStyle.Regular)

            ' The bulk-select button appears only while the employee tree is on screen.
            btnSellAllEmp.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel2_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Step 4 rebuilds both lists in order, policies first and then employees, and stops at the
    ''' first empty one. So reaching the last page guarantees that both lists hold at least one
    ''' entry.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ' Policies are collected again here because this link can be clicked from any step,
            ' not only after step 3.
            _whatToNotifyArr = New ArrayList
            TraverseTreeControl1()
            If _whatToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select policies.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' get checked employees
            _whomToNotifyArr = New ArrayList
            ' The recipients list is built only here. Going back to step 3 leaves the previous
            ' list in place until this handler runs again.
            TraverseTreeControl2()
            If _whomToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select employees.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' populate last two trees
            PopulateTreeControl3()
            ' Both review trees are filled before the page is switched, so the last page never
            ' shows stale lists.
            PopulateTreeControl4()

            TabControl2.SelectedIndex = 3
            introLinkLabel.Font = New Font(introLinkLabel.Font, FontStyle.Regular)
            LinkLabel1.Font = New Font(LinkLabel1.Font, FontStyle.Regular)
            LinkLabel2.Font = New Font(LinkLabel2.Font, FontStyle.Regular)
            LinkLabel3.Font = New Font(LinkLabel3.Font, FontStyle.Bold)

            btnSellAllEmp.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel3_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the buttons in step with the visible page. Back is disabled only on the first page,
    ''' and Next reads "Send" only on the last page, where nextButton_Click closes the dialog.
    ''' </summary>
    Private Sub TabControl2_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl2.SelectionChanged
        Select Case TabControl2.SelectedIndex
            Case 0
                backButton.Enabled = False
                nextButton.Enabled = True
                nextButton.Text = "Next"

            Case 1
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Next"

            Case 2
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Next"
            Case 3
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Send"

        End Select
    End Sub

    ''' <summary>
    ''' Cascades a check change through the policy tree. Checking a node checks all of its
    ''' descendants and every ancestor. Unchecking a node unchecks its descendants, and its parent
    ''' is unchecked only when none of the parent's children is still checked.
    ''' </summary>
    Private Sub TreeControl1_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterCheck
        Dim checkParentOrChild As Boolean
        Try
            ' Set before any other node is touched, so the Checked assignments below do not run
            ' this handler again.
            If Not _afterCheckDisalbled1 Then
                _afterCheckDisalbled1 = True
                CheckOrUncheckChildNode(e.Node, e.Node.Checked)
                If e.Node.Checked = True Then
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    ' The loop scans the node's siblings, the node itself included, since it is
                    ' already unchecked. For example, if parent P has children A and B and A is
                    ' unchecked while B is still checked, P stays checked.
                    checkParentOrChild = True
                    If e.Node.Parent IsNot Nothing Then
                        For i As Integer = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked = True Then
                                checkParentOrChild = False
                                Exit For
                            End If
                        Next
                    Else
                        checkParentOrChild = False
                    End If
                    If checkParentOrChild = True Then
                        ' CheckOrUncheckParentNode repeats the sibling test at each higher level.
                        ' Unchecking the last checked leaf can therefore clear a whole chain of
                        ' ancestors.
                        CheckOrUncheckParentNode(e.Node, False)
                    End If
                End If
                ' Cleared on the normal path. The Catch clears it as well, so one failure does not
                ' freeze the cascade for the rest of the session.
                _afterCheckDisalbled1 = False
            End If
        Catch ex As Exception
            _afterCheckDisalbled1 = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every descendant of curNode to the given state, depth first. Each parent with children
    ''' is expanded so the user can see the change.
    ''' </summary>
    Private Sub CheckOrUncheckChildNode(ByVal curNode As Crownwood.DotNetMagic.Controls.Node, ByVal checked As Boolean)
        For i As Integer = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = checked
            CheckOrUncheckChildNode(curNode.Nodes(i), checked)
            curNode.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Walks up from curNode. When checking, every ancestor is checked. When unchecking, it stops
    ''' at the first level where some sibling is still checked, which leaves that parent and
    ''' everything above it checked.
    ''' </summary>
    Private Sub CheckOrUncheckParentNode(ByVal curNode As Crownwood.DotNetMagic.Controls.Node, ByVal checked As Boolean)
        Dim checkParentOrChild As Boolean = True
        Try
            If curNode.Parent IsNot Nothing Then
                ' Only unchecking needs the sibling test. Checking always propagates to the root.
                If checked = False Then
                    For i As Integer = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked = True Then
                            checkParentOrChild = False
                            Exit For
                        End If
                    Next
                End If
                ' Recursion ends at a top-level node, whose Parent is Nothing.
                If checkParentOrChild = True Then
                    curNode.Parent.Checked = checked
                    CheckOrUncheckParentNode(curNode.Parent, checked)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same cascade as TreeControl1_AfterCheck, for the employee tree, using its own guard flag.
    ''' </summary>
    Private Sub TreeControl2_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterCheck
        Dim checkParentOrChild As Boolean
        Try
            If Not _afterCheckDisalbled2 Then
                _afterCheckDisalbled2 = True
                CheckOrUncheckChildNode(e.Node, e.Node.Checked)
                If e.Node.Checked = True Then
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    checkParentOrChild = True
                    If e.Node.Parent IsNot Nothing Then
                        For i As Integer = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked = True Then
                                checkParentOrChild = False
                                Exit For
                            End If
                        Next
                    Else
                        checkParentOrChild = False
                    End If
                    If checkParentOrChild = True Then
                        CheckOrUncheckParentNode(e.Node, False)
                    End If
                End If
                _afterCheckDisalbled2 = False
            End If
        Catch ex As Exception
            _afterCheckDisalbled2 = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The designer also gives this button DialogResult Cancel, so the caller sees Cancel either
    ''' way.
    ''' </summary>
    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Back goes through the earlier step's link handler, so the fonts and the button state are
    ''' reset the same way as a click on that link.
    ''' </summary>
    Private Sub backButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backButton.Click
        Select Case TabControl2.SelectedIndex
            Case 0
            Case 1
                introLinkLabel_LinkClicked(Nothing, Nothing)
            Case 2
                LinkLabel1_LinkClicked(Nothing, Nothing)
            Case 3
                ' Going back from step 4 runs the step 3 handler, which checks again that a policy
                ' is still selected. Since no checks can change on step 4, this normally succeeds.
                LinkLabel2_LinkClicked(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Next runs the following step's link handler and its validation. On the last page it is the
    ''' only way to close the dialog with OK.
    ''' </summary>
    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click
        Select Case TabControl2.SelectedIndex
            Case 0
                LinkLabel1_LinkClicked(Nothing, Nothing)
            Case 1
                LinkLabel2_LinkClicked(Nothing, Nothing)
            Case 2
                LinkLabel3_LinkClicked(Nothing, Nothing)
            Case 3
                ' The dialog stays open on the last page when the shared outlookVersion value
                ' equals Not_Installed. Both lists keep their contents, so Send can be pressed
                ' again.
                If outlookVersion = OutlookVersions.Not_Installed Then
                    MessageBox.Show("There is no Microsoft Outlook application installed on the computer." & ControlChars.CrLf & _
                    "Please, install Microsoft Outlook 2000 or later first in order to use this feature.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' The caller can rely on both lists being non-empty here, because page 3 is
                ' reachable only through LinkLabel3_LinkClicked after both checks passed.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Checks every node in the employee tree whose CheckStates is not zero. Nodes with zero are
    ''' left as they are, but their children are still visited.
    ''' </summary>
    Private Sub btnSellAllEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSellAllEmp.Click
        Dim node As Node
        For Each node In TreeControl2.Nodes
            ' Assignments made here may raise AfterCheck, whose cascade only checks further nodes,
            ' so the final state is the same: everything checkable is checked.
            If (node.CheckStates <> 0) Then
                node.Checked = True
            End If
            CheckAllChild(node)
        Next
    End Sub
    ''' <summary>
    ''' Recursive helper for the bulk select, walking all descendants of pnd depth first.
    ''' </summary>
    Private Sub CheckAllChild(ByVal pnd As Node)
        Dim child As Node
        For Each child In pnd.Nodes
            If (child.CheckStates <> 0) Then
                child.Checked = True
            End If
            CheckAllChild(child)
        Next
    End Sub
End Class
