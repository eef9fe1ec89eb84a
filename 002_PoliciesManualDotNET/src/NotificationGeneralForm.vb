Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Runs a five-step wizard whose pages sit in a tab control with hidden tabs, so the link labels
''' and the Back/Next buttons are the only way between pages. Entering steps 3, 4 or 5 walks the
''' checked nodes of the policy tree and then the employee tree again, rebuilding _whatToNotifyArr
''' and _whomToNotifyArr and refusing to advance while either is empty. Check-box changes cascade
''' down to children and up to parents, guarded by one reentrancy flag per tree. On the Details
''' page, Save hands both lists plus the where, when, notes and agree/disagree choice to
''' Email.SetupManualCompliance and closes. The MainForm property must be set before the form loads,
''' because loading the trees and every validation message go through _mainForm.
''' </summary>
Public Class NotificationGeneralForm

    ''' <summary>
    ''' Required before Load: PopulateTreeControl1 reads PMFile and PolicyTree from it, and
    ''' message-box captions use its ProdTitle.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Holds PolicyTree.PolicyStatus values, one per checked Policy node. It is replaced with a new
    ''' list each time step 3, 4 or 5 is entered, and it is passed to Email on Save.
    ''' </summary>
    Private _whatToNotifyArr As ArrayList
    ''' <summary>
    ''' Holds one Dictionary(Of String, String) per checked Employee node, keyed EmployeeTreeID,
    ''' FullName and Email. The Email value is always the literal "Manually Set". It is rebuilt when
    ''' step 4 or 5 is entered.
    ''' </summary>
    Private _whomToNotifyArr As ArrayList
    ''' <summary>
    ''' Snapshot of the whole PolicyTree table taken at load. The traversal looks nodes up in it by
    ''' PolicyTreeID, so a node whose ID is missing here is skipped.
    ''' </summary>
    Private _policyTreeDataTable As DataTable
    ''' <summary>
    ''' Snapshot of EmployeeTree taken at load. It is both the source the employee tree is built
    ''' from and the lookup table for checked employee nodes.
    ''' </summary>
    Private _employeeTreeDataTable As DataTable

    ''' <summary>
    ''' Write-only, because the form only needs to store the reference for later use.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Configures both trees and fills them, then shows the Introduction page. Any failure is
    ''' reported in a message box and the dialog stays open, possibly with empty trees.
    ''' </summary>
    Private Sub ManualComplianceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = "Notification [General]"
            ' Scales the designer's 96-DPI splitter position to the current DPI. For example, at
            ' 144 DPI the designed 170 becomes 170 * 1.5 = 255.
            Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.SplitterDistance * (GCurDpi / 96)
            Me.SplitContainer1.BackColor = Color.FromArgb(191, 219, 255)

            ' Hides the page tabs so the user cannot jump straight to a later page and skip the
            ' validation done in the link handlers.
            Me.TabControl2.HideTabsMode = HideTabsModes.HideAlways

            TreeControl1.BorderStyle = TreeBorderStyle.Solid
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.Everywhere
            ' Two-state boxes mean each node's Checked flag is a plain True/False, which is all
            ' the traversal and cascade code read.
            TreeControl1.CheckStates = Crownwood.DotNetMagic.Controls.CheckStates.TwoStateCheck
            TreeControl1.IgnoreEnsureDisplayedH = True
            TreeControl1.SelectMode = SelectMode.Single

            TreeControl2.BorderStyle = TreeBorderStyle.Solid
            TreeControl2.AutoEdit = False
            TreeControl2.LineVisibility = LineBoxVisibility.Everywhere
            TreeControl2.CheckStates = Crownwood.DotNetMagic.Controls.CheckStates.TwoStateCheck
            TreeControl2.IgnoreEnsureDisplayedH = True
            TreeControl2.SelectMode = SelectMode.Single

            ' Both trees must be filled before any step handler runs, because the traversals read
            ' their nodes and the DataTables loaded here.
            PopulateTreeControl1()
            PopulateTreeControl2()

            ' The handler ignores its arguments, so passing Nothing is enough to select page 0 and
            ' bold the first link.
            Call introLinkLabel_LinkClicked(Nothing, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ManualComplianceForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#Region "Populating"

    ''' <summary>
    ''' Keeps the DataTable for lookups, while the node structure itself comes from the main form's
    ''' PolicyTree builder.
    ''' </summary>
    Private Sub PopulateTreeControl1()
        Dim sql As String = "SELECT * FROM PolicyTree"
        _policyTreeDataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
        _mainForm.PolicyTree.RefreshPolicyTree(Me.TreeControl1)

        ' Expands every node so all check boxes are visible at once.
        TreeControl1.ExpandAll()
    End Sub

    Private Sub PopulateTreeControl2()
        ' NodeOrder sorting fixes the order of siblings in the employee tree.
        Dim sql As String = "SELECT * FROM EmployeeTree ORDER BY NodeOrder ASC"
        _employeeTreeDataTable = BradanorCommData.EmpListDb.ExecuteReader(sql)
        Dim EmployeeTree As New EmployeeTree(_employeeTreeDataTable, TreeControl2)
        EmployeeTree.MainForm = _mainForm
        EmployeeTree.RefreshEmployeeTreeForManualCompliance()
    End Sub

#End Region

#Region "Sequential"

    ''' <summary>
    ''' Index order follows the TabPages.AddRange order: Introduction, Policies, Employees,
    ''' Confirmation, Details. Only the first page disables Back, and only the last page relabels
    ''' Next as Save.
    ''' </summary>
    Private Sub TabControl2_SelectionChanged(ByVal sender As TabControl, ByVal oldPage As TabPage, ByVal newPage As TabPage) Handles TabControl2.SelectionChanged
        Select Case Me.TabControl2.SelectedIndex
            Case 0 ' Introduction
                Me.backButton.Enabled = False
                Me.nextButton.Enabled = True
                Me.nextButton.Text = "Next"
            Case 1 ' Select Policies
                Me.backButton.Enabled = True
                Me.nextButton.Enabled = True
                Me.nextButton.Text = "Next"
            Case 2 ' Select Employees
                Me.backButton.Enabled = True
                Me.nextButton.Enabled = True
                Me.nextButton.Text = "Next"
            Case 3 ' Confirmation
                Me.backButton.Enabled = True
                Me.nextButton.Enabled = True
                Me.nextButton.Text = "Next"
            Case 4 ' Details
                Me.backButton.Enabled = True
                Me.nextButton.Enabled = True
                Me.nextButton.Text = "Save"
                ' Where is the one required text field on this page, so the cursor starts there.
                Me.whereTextBox.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each step link selects its page and bolds only its own link. Building a new Font from the
    ''' current one keeps the family and size and changes only the style.
    ''' </summary>
    Private Sub introLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles introLinkLabel.LinkClicked
        Try
            Me.TabControl2.SelectedIndex = 0

            Me.introLinkLabel.Font = New Drawing.Font(Me.introLinkLabel.Font, FontStyle.Bold)
            Me.LinkLabel1.Font = New Drawing.Font(Me.LinkLabel1.Font, FontStyle.Regular)
            Me.LinkLabel2.Font = New Drawing.Font(Me.LinkLabel2.Font, FontStyle.Regular)
            Me.LinkLabel3.Font = New Drawing.Font(Me.LinkLabel3.Font, FontStyle.Regular)
            Me.LinkLabel4.Font = New Drawing.Font(Me.LinkLabel4.Font, FontStyle.Regular)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in introLinkLabel_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Me.TabControl2.SelectedIndex = 1

            Me.introLinkLabel.Font = New Drawing.Font(Me.introLinkLabel.Font, FontStyle.Regular)
            Me.LinkLabel1.Font = New Drawing.Font(Me.LinkLabel1.Font, FontStyle.Bold)
            Me.LinkLabel2.Font = New Drawing.Font(Me.LinkLabel2.Font, FontStyle.Regular)
            Me.LinkLabel3.Font = New Drawing.Font(Me.LinkLabel3.Font, FontStyle.Regular)
            Me.LinkLabel4.Font = New Drawing.Font(Me.LinkLabel4.Font, FontStyle.Regular)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel1_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Step 3 needs at least one checked policy. When none is checked, the current page and link
    ''' styling stay unchanged.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            _whatToNotifyArr = New ArrayList
            TraverseTreeControl1()
            If _whatToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select policies.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Me.TabControl2.SelectedIndex = 2

            Me.introLinkLabel.Font = New Drawing.Font(Me.introLinkLabel.Font, FontStyle.Regular)
            Me.LinkLabel1.Font = New Drawing.Font(Me.LinkLabel1.Font, FontStyle.Regular)
            Me.LinkLabel2.Font = New Drawing.Font(Me.LinkLabel2.Font, FontStyle.Bold)
            Me.LinkLabel3.Font = New Drawing.Font(Me.LinkLabel3.Font, FontStyle.Regular)
            Me.LinkLabel4.Font = New Drawing.Font(Me.LinkLabel4.Font, FontStyle.Regular)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel2_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Validation is cumulative: policies are checked first, then employees, so the first message
    ''' shown names the earliest missing selection.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            _whatToNotifyArr = New ArrayList
            TraverseTreeControl1()
            If _whatToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select policies.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            _whomToNotifyArr = New ArrayList
            TraverseTreeControl2()
            If _whomToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select employees.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Me.TabControl2.SelectedIndex = 3

            Me.introLinkLabel.Font = New Drawing.Font(Me.introLinkLabel.Font, FontStyle.Regular)
            Me.LinkLabel1.Font = New Drawing.Font(Me.LinkLabel1.Font, FontStyle.Regular)
            Me.LinkLabel2.Font = New Drawing.Font(Me.LinkLabel2.Font, FontStyle.Regular)
            Me.LinkLabel3.Font = New Drawing.Font(Me.LinkLabel3.Font, FontStyle.Bold)
            Me.LinkLabel4.Font = New Drawing.Font(Me.LinkLabel4.Font, FontStyle.Regular)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel3_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' On top of the step 4 checks, Details requires one of Agree/Disagree, because Save converts
    ''' that choice into the code passed to Email.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Try
            _whatToNotifyArr = New ArrayList
            TraverseTreeControl1()
            If _whatToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select policies.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            _whomToNotifyArr = New ArrayList
            TraverseTreeControl2()
            If _whomToNotifyArr.Count = 0 Then
                MessageBox.Show("Please, select employees.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If Me.RadioButton1.Checked = False And Me.RadioButton2.Checked = False Then
                MessageBox.Show("Please, select either [Agree] or [Disagree].", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.TabControl2.SelectedIndex = 4

            Me.introLinkLabel.Font = New Drawing.Font(Me.introLinkLabel.Font, FontStyle.Regular)
            Me.LinkLabel1.Font = New Drawing.Font(Me.LinkLabel1.Font, FontStyle.Regular)
            Me.LinkLabel2.Font = New Drawing.Font(Me.LinkLabel2.Font, FontStyle.Regular)
            Me.LinkLabel3.Font = New Drawing.Font(Me.LinkLabel3.Font, FontStyle.Regular)
            Me.LinkLabel4.Font = New Drawing.Font(Me.LinkLabel4.Font, FontStyle.Bold)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LinkLabel4_LinkClicked", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "Tree Conrols Traversing"

    ''' <summary>
    ''' Pre-order, depth-first walk. With no argument it starts at the root nodes; otherwise it
    ''' visits pNode's children. Each checked node whose NodeType equals the Policy enum name,
    ''' ignoring case, adds one entry. Checked folder-type nodes add nothing themselves, but their
    ''' children are still visited. If one nested call throws, it shows a message and returns, and
    ''' the caller carries on with the next sibling.
    ''' </summary>
    Private Sub TraverseTreeControl1(Optional ByVal pNode As Node = Nothing)
        Try
            If IsNothing(pNode) = True Then
                Dim i As Integer
                For i = 0 To Me.TreeControl1.Nodes.Count - 1
                    Dim parentNode As Node
                    parentNode = Me.TreeControl1.Nodes(i)

                    If parentNode.Checked = True Then
                        Dim curNodeInfo As PolicyTree.TNodeInfo
                        curNodeInfo = CType(parentNode.Tag, PolicyTree.TNodeInfo)

                        Dim dataRows() As DataRow
                        Dim policyStatusInfo As PolicyTree.PolicyStatus

                        ' Compares against the enum member's name string, because TNodeInfo stores
                        ' the node type as text.
                        If String.Compare(curNodeInfo.NodeType, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                            ' The filter is built by concatenating the numeric ID into the
                            ' expression. A match yields at most the first row.
                            dataRows = _policyTreeDataTable.Select("PolicyTreeID = " & CStr(curNodeInfo.PolicyTreeID))
                            If dataRows.GetLength(0) > 0 Then
                                policyStatusInfo.PolicyTreeID = dataRows(0)("PolicyTreeID")
                                policyStatusInfo.PolicyName = dataRows(0)("PolicyName")
                                ' PolicyVersion derives the four version numbers from the row's
                                ' fields, and they are copied into the struct.
                                Dim version As New PolicyVersion()
                                version.UpdateVersionFields(dataRows(0))
                                policyStatusInfo.PolicyMajor = version.PolicyMajor
                                policyStatusInfo.PolicyMinor = version.PolicyMinor
                                policyStatusInfo.PolicyBuild = version.PolicyBuild
                                policyStatusInfo.PolicyRevision = version.PolicyRevision
                                _whatToNotifyArr.Add(policyStatusInfo)
                            End If
                        End If
                    End If
                    ' Recursion happens whether or not this node is checked, so a checked child
                    ' under an unchecked parent is still found.
                    TraverseTreeControl1(parentNode)
                Next i
            Else
                Dim j As Integer
                For j = 0 To pNode.Nodes.Count - 1
                    Dim childNode As Node
                    childNode = pNode.Nodes(j)

                    If childNode.Checked = True Then
                        Dim curNodeInfo As PolicyTree.TNodeInfo
                        curNodeInfo = CType(childNode.Tag, PolicyTree.TNodeInfo)

                        Dim dataRows() As DataRow
                        Dim policyStatusInfo As PolicyTree.PolicyStatus
                        ' Same test as for root nodes: only Policy-type children contribute, and
                        ' other types only pass the recursion on.
                        If String.Compare(curNodeInfo.NodeType, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                            dataRows = _policyTreeDataTable.Select("PolicyTreeID = " & CStr(curNodeInfo.PolicyTreeID))
                            If dataRows.GetLength(0) > 0 Then
                                policyStatusInfo.PolicyTreeID = dataRows(0)("PolicyTreeID")
                                policyStatusInfo.PolicyName = dataRows(0)("PolicyName")
                                Dim version As New PolicyVersion()
                                version.UpdateVersionFields(dataRows(0))
                                policyStatusInfo.PolicyMajor = version.PolicyMajor
                                policyStatusInfo.PolicyMinor = version.PolicyMinor
                                policyStatusInfo.PolicyBuild = version.PolicyBuild
                                policyStatusInfo.PolicyRevision = version.PolicyRevision
                                _whatToNotifyArr.Add(policyStatusInfo)
                            End If
                        End If
                    End If
                    TraverseTreeControl1(childNode)
                Next j
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TraverseTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors TraverseTreeControl1 for employees. Only nodes whose NodeType equals the Employee
    ''' enum name produce an entry, built from the first matching EmployeeTree row.
    ''' </summary>
    Private Sub TraverseTreeControl2(Optional ByVal pNode As Node = Nothing)
        Try
            If IsNothing(pNode) = True Then
                Dim i As Integer
                For i = 0 To Me.TreeControl2.Nodes.Count - 1
                    Dim parentNode As Node
                    parentNode = Me.TreeControl2.Nodes(i)

                    If parentNode.Checked = True Then
                        Dim curNodeInfo As EmployeeTree.EmpNodeInfo
                        curNodeInfo = CType(parentNode.Tag, EmployeeTree.EmpNodeInfo)

                        Dim dataRows() As DataRow
                        If String.Compare(curNodeInfo.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                            dataRows = _employeeTreeDataTable.Select("EmployeeTreeID = " & CStr(curNodeInfo.EmployeeTreeId))
                            If dataRows.GetLength(0) > 0 Then
                                Dim dict As New Dictionary(Of String, String)
                                dict.Add("EmployeeTreeID", dataRows(0)("EmployeeTreeID"))
                                ' Joins the two columns with one space; for example "Ann" and
                                ' "Lee" give "Ann Lee". A DBNull column turns into an empty
                                ' string, so a missing last name leaves a trailing space.
                                dict.Add("FullName", dataRows(0)("FirstName").ToString() + " " + dataRows(0)("LastName").ToString())
                                ' Marks the recipient as manually set rather than carrying an
                                ' address from the row.
                                dict.Add("Email", "Manually Set")
                                _whomToNotifyArr.Add(dict)
                            End If
                        End If
                    End If
                    ' Descends regardless of the check state, as in the policy walk.
                    TraverseTreeControl2(parentNode)
                Next i
            Else
                Dim j As Integer
                For j = 0 To pNode.Nodes.Count - 1
                    Dim childNode As Node
                    childNode = pNode.Nodes(j)

                    If childNode.Checked = True Then
                        Dim curNodeInfo As EmployeeTree.EmpNodeInfo
                        curNodeInfo = CType(childNode.Tag, EmployeeTree.EmpNodeInfo)

                        Dim dataRows() As DataRow
                        If String.Compare(curNodeInfo.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                            dataRows = _employeeTreeDataTable.Select("EmployeeTreeID = " & CStr(curNodeInfo.EmployeeTreeId))
                            If dataRows.GetLength(0) > 0 Then
                                Dim dict As New Dictionary(Of String, String)
                                dict.Add("EmployeeTreeID", dataRows(0)("EmployeeTreeID"))
                                dict.Add("FullName", dataRows(0)("FirstName").ToString() + " " + dataRows(0)("LastName").ToString())
                                dict.Add("Email", "Manually Set")
                                _whomToNotifyArr.Add(dict)
                            End If
                        End If
                    End If
                    TraverseTreeControl2(childNode)
                Next j
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TraverseTreeControl2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "Check Box"

    ''' <summary>
    ''' Setting Node.Checked in code raises AfterCheck again. While a flag is True, those nested
    ''' events do nothing, so only the user's own click drives the cascade. There is one flag per
    ''' tree.
    ''' </summary>
    Private _afterCheckDisalbled1 As Boolean
    Private _afterCheckDisalbled2 As Boolean

    ''' <summary>
    ''' Pushes the new state down to every descendant. A check then marks every ancestor up to the
    ''' root. An uncheck clears the parent only once no sibling is left checked, and keeps climbing
    ''' the same way. For example, with parent P and checked children A and B, unchecking A leaves P
    ''' checked because B still is; unchecking B afterwards clears P.
    ''' </summary>
    Private Sub TreeControl1_AfterCheck(ByVal tc As TreeControl, ByVal e As NodeEventArgs) Handles TreeControl1.AfterCheck
        Dim i As Integer

        Try
            If _afterCheckDisalbled1 = False Then
                _afterCheckDisalbled1 = True

                CheckOrUncheckChildNode(e.Node, e.Node.Checked)
                If e.Node.Checked = True Then
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    Dim allUncheck As Boolean = True
                    If IsNothing(e.Node.Parent) = False Then
                        For i = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked = True Then
                                allUncheck = False
                                Exit For
                            End If
                        Next i
                    Else
                        ' A root has no parent, so there is nothing to propagate upward.
                        allUncheck = False
                    End If

                    If allUncheck = True Then
                        CheckOrUncheckParentNode(e.Node, False)
                    End If
                End If

                _afterCheckDisalbled1 = False
            End If
        Catch ex As Exception
            ' Resets the flag so a failed cascade does not leave the tree permanently ignoring
            ' check events.
            _afterCheckDisalbled1 = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively sets every descendant to the same state. The parent is expanded so the changes
    ''' are visible. A leaf node leaves the loop at once.
    ''' </summary>
    Private Sub CheckOrUncheckChildNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim i As Integer
        For i = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = checked
            Call CheckOrUncheckChildNode(curNode.Nodes(i), checked)
            curNode.Expand()
        Next i
    End Sub

    ''' <summary>
    ''' When checked is True, allUncheck stays True, so every ancestor up to the root gets checked.
    ''' When it is False, the climb stops at the first level where some sibling of curNode is still
    ''' checked.
    ''' </summary>
    Private Sub CheckOrUncheckParentNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim allUncheck As Boolean = True
        Dim i As Integer

        Try
            If IsNothing(curNode.Parent) = False Then
                If checked = False Then
                    For i = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked = True Then
                            allUncheck = False
                            Exit For
                        End If
                    Next i
                End If

                If allUncheck = True Then
                    curNode.Parent.Checked = checked
                    Call CheckOrUncheckParentNode(curNode.Parent, checked)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same cascade as TreeControl1_AfterCheck, but with its own flag, so the two trees never block
    ''' each other's events.
    ''' </summary>
    Private Sub TreeControl2_AfterCheck(ByVal tc As TreeControl, ByVal e As NodeEventArgs) Handles TreeControl2.AfterCheck
        Dim i As Integer

        Try
            If _afterCheckDisalbled2 = False Then
                _afterCheckDisalbled2 = True

                CheckOrUncheckChildNode(e.Node, e.Node.Checked)
                If e.Node.Checked = True Then
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    Dim allUncheck As Boolean = True
                    If IsNothing(e.Node.Parent) = False Then
                        For i = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked = True Then
                                allUncheck = False
                                Exit For
                            End If
                        Next i
                    Else
                        allUncheck = False
                    End If

                    If allUncheck = True Then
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

#End Region

#Region "Resize"

    ''' <summary>
    ''' Centres both radio buttons horizontally in the group box. Both use RadioButton1's width, so
    ''' their left edges stay aligned. For example, (238 - 54) / 2 = 92.
    ''' </summary>
    Private Sub TabControl2_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl2.Resize
        RadioButton1.Location = New Point((GroupBox1.Width - RadioButton1.Width) / 2, RadioButton1.Location.Y)
        RadioButton2.Location = New Point((GroupBox1.Width - RadioButton1.Width) / 2, RadioButton2.Location.Y)
    End Sub

#End Region

#Region "Buttons"

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes back by calling the previous step's handler, so stepping back from Details or
    ''' Confirmation re-runs that step's checks and rebuilds the lists. Case 0 does nothing because
    ''' Back is disabled there.
    ''' </summary>
    Private Sub backButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backButton.Click
        Select Case Me.TabControl2.SelectedIndex
            Case 0 ' Introduction
            Case 1 ' Select Policies
                Call introLinkLabel_LinkClicked(Nothing, Nothing)
            Case 2 ' Select Employees
                Call LinkLabel1_LinkClicked(Nothing, Nothing)
            Case 3 ' Confirmation
                Call LinkLabel2_LinkClicked(Nothing, Nothing)
            Case 4 ' Details
                Call LinkLabel3_LinkClicked(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Forward moves go through the next step's link handler, so the same validation applies as
    ''' when clicking the links.
    ''' </summary>
    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click
        Try
            Select Case Me.TabControl2.SelectedIndex
                Case 0 ' Introduction
                    Call LinkLabel1_LinkClicked(Nothing, Nothing)
                Case 1 ' Select Policies
                    Call LinkLabel2_LinkClicked(Nothing, Nothing)
                Case 2 ' Select Employees
                    Call LinkLabel3_LinkClicked(Nothing, Nothing)
                Case 3 ' Confirmation
                    Call LinkLabel4_LinkClicked(Nothing, Nothing)
                Case 4 ' Details
                    ' Where must be non-blank after trimming. When always has a value from the
                    ' picker, and Notes may be empty.
                    If String.IsNullOrEmpty(Me.whereTextBox.Text.Trim) Then
                        MessageBox.Show("Please type in [Where] input box.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Me.whereTextBox.Focus()
                        Exit Sub
                    End If

                    Dim notifyEmail As New Email
                    notifyEmail.MainForm = _mainForm
                    notifyEmail.WhomToEmailArr = _whomToNotifyArr
                    notifyEmail.WhatToEmailArr = _whatToNotifyArr
                    ' Agree sends code 2 and Disagree sends code 1. LinkLabel4 refuses to open
                    ' Details until one of them is checked.
                    If Me.RadioButton1.Checked = True Then
                        notifyEmail.SetupManualCompliance(2, Me.whereTextBox.Text.Trim, Me.DateTimePicker1.Value, Me.RichTextBox1.Text.Trim)
                    ElseIf Me.RadioButton2.Checked = True Then
                        notifyEmail.SetupManualCompliance(1, Me.whereTextBox.Text.Trim, Me.DateTimePicker1.Value, Me.RichTextBox1.Text.Trim)
                    End If

                    ' The form closes straight after the hand-off; nothing returned by Email is
                    ' inspected here.
                    Me.Close()
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in okButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

End Class
