Imports Crownwood.DotNetMagic.Controls

Public Class SelectEmployeesForm

    Private _mainForm As MainForm
    ''' <summary>
    ''' Raised while code sets Checked itself, so that any AfterCheck event raised meanwhile returns
    ''' at the handler's guard instead of cascading again or rebuilding the list once per node.
    ''' </summary>
    Private _afterCheckDisalbled As Boolean                     ' To prevent recursive call to TreeControl_AfterCheck
    '
    Private _whomToApply As ArrayList                           ' ArrayList of EmployeeTreeId
    ''' <summary>
    ''' Rebuilt together with _whomToApply in UpdateListBox1, so its entries follow the same order
    ''' but can be fewer when an id has no matching row.
    ''' </summary>
    Private _whomToApplyNames As ArrayList                      ' ArrayList of name(s) ( the group name(s), or 'Entire Organisation' )
    '
    Private _dataTable1 As DataTable
    ''' <summary>
    ''' Set only by a fully checked top-level group during the traversal, and reset before every
    ''' traversal.
    ''' </summary>
    Private _isEntireOrganisation As Boolean                    ' Internal flag used for determining if the entire organisation is selected.


#Region "Form Load"

    Private Sub SelectEmployeesForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Populate the form...
            Me.Text = "Select Employees"

            ' Set up TreeControl1...
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = CType(0, LineBoxVisibility)
            TreeControl1.CheckStates = CType(1, CheckStates)
            TreeControl1.IgnoreEnsureDisplayedH = True

            ' Populate the tree control based on the current terminology...
            ' Note...
            ' Here TreeControl1 is treated specially in the sense that the checked/unchecked nodes represent the whomToApply. So a check box will be drawn for each node, except the root node.
            ' Reason is that there are group, sub-groups and employees nodes.
            PopulateTreeControl1()

            ' Initialize the check marks in the TreeControl...
            If (_whomToApply IsNot Nothing) AndAlso (_whomToApply.Count > 0) Then
                ' The caller's ids are applied with the guard raised, so these programmatic checks
                ' skip the parent rules in TreeControl1_AfterCheck; UpdateListBox1 then reads the
                ' final state once.
                _afterCheckDisalbled = True
                TraverseTreeControlToInit()
                _afterCheckDisalbled = False
            End If

            ' Update List Box 1 which contains names of groups to appear in the list
            UpdateListBox1()

        Catch ex As Exception
            ' Lowered again on failure so later user clicks are not ignored by the AfterCheck
            ' guard.
            _afterCheckDisalbled = False
            MessageBox.Show(ex.Message, "Error in SelectPoliciesForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

#Region "TreeControl related"

    Private Sub PopulateTreeControl1()
        Dim tmpSql As String
        Dim tmpEmployeeTree As EmployeeTree


        ' Load ALL nodes (employees and groups) from EmployeeTree table to _dataTable1
        tmpSql = "SELECT * FROM EmployeeTree ORDER BY NodeOrder ASC"
        ' The table is kept because UpdateListBox1 later looks up each GroupName here, so this
        ' call must come before any list update.
        _dataTable1 = BradanorCommData.EmpListDb.ExecuteReader(tmpSql)

        ' Populate TreeControl strictly based on the information in _dataTable1
        tmpEmployeeTree = New EmployeeTree(_dataTable1, TreeControl1)
        ' Passes on whatever the caller assigned through MainForm, so that property needs setting
        ' before the form loads.
        tmpEmployeeTree.MainForm = _mainForm
        tmpEmployeeTree.RefreshEmployeeTreeForWhomToApply()

    End Sub

    ''' <summary>
    ''' Checks every node whose EmployeeTreeId is in _whomToApply along with its whole subtree, and
    ''' does not search further inside a matched node since its descendants are already checked;
    ''' unmatched nodes are searched recursively. Each node's Tag is expected to hold an
    ''' EmpNodeInfo.
    ''' </summary>
    Private Sub TraverseTreeControlToInit(Optional ByVal pNode As Node = Nothing)
        Dim curNode As Node
        Dim i As Integer
        Dim empNodeInfo As EmployeeTree.EmpNodeInfo
        ' Here _whomToApply contains the EmployeeTreeID of the selected nodes

        If pNode Is Nothing Then
            For i = 0 To TreeControl1.Nodes.Count - 1
                curNode = TreeControl1.Nodes(i)
                empNodeInfo = DirectCast(curNode.Tag, EmployeeTree.EmpNodeInfo)
                ' ArrayList.Contains matches by Equals, so the caller's values must be of the same
                ' type as EmployeeTreeId.
                If (_whomToApply.Contains(empNodeInfo.EmployeeTreeId)) Then
                    curNode.Checked = True
                    curNode.Expand()
                    Me.CheckOrUncheckChildNode(curNode, True)
                Else
                    Me.TraverseTreeControlToInit(curNode)
                End If
            Next
        Else
            For i = 0 To pNode.Nodes.Count - 1
                curNode = pNode.Nodes(i)
                empNodeInfo = DirectCast(curNode.Tag, EmployeeTree.EmpNodeInfo)
                If (_whomToApply.Contains(empNodeInfo.EmployeeTreeId)) Then
                    curNode.Checked = True
                    curNode.Expand()
                    Me.CheckOrUncheckChildNode(curNode, True)
                Else
                    Me.TraverseTreeControlToInit(curNode)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the cascade rules for a user click: the clicked node's subtree takes its new state,
    ''' then its immediate parent is checked or unchecked. Because the guard stays raised, any
    ''' AfterCheck raised for the parent returns early, so the parent change is not passed further
    ''' up by this handler.
    ''' </summary>
    Private Sub TreeControl1_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterCheck
        Dim empNodeInfo As EmployeeTree.EmpNodeInfo
        Dim nodeChecked As Integer          ' A group counter
        Dim i As Integer

        Try
            ' Re-entry from the node changes made below ends here.
            If _afterCheckDisalbled Then Return

            _afterCheckDisalbled = True

            ' Check/Uncheck child nodes based on the checking state of THIS node
            Me.CheckOrUncheckChildNode(e.Node, e.Node.Checked)

            If e.Node.Checked Then  ' Current operation is CHECKING

                ' [RULE] 
                ' If ALL sub-groups are NOT starred, and ALL employees are NOT starred but have been checked,
                ' then this group is NOT starred and is checked

                ' Those sub-groups in a checkedAndNotStarred or I group will also be checked

                ' If the current node has a parent, then do the following checking and unchecking...
                ' and also check if the parent node should also be checked but doesn't.
                If e.Node.Parent IsNot Nothing Then

                    ' First, count the group siblings...
                    For i = 0 To e.Node.Parent.Nodes.Count - 1
                        ' Counts the group nodes among the clicked node's siblings, including the
                        ' clicked node itself; employee nodes are not counted.
                        empNodeInfo = DirectCast(e.Node.Parent.Nodes(i).Tag, EmployeeTree.EmpNodeInfo)
                        If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                            nodeChecked += 1
                        End If
                    Next

                    ' If ALL groupSiblings are checked, then all sub-groups are NOT starred, 
                    ' then this group is NOT starred and is checked
                    If nodeChecked > 0 Then
                        ' Becomes False as soon as one sibling group is unchecked. For example,
                        ' with sibling groups B and C, checking B while C is unchecked leaves the
                        ' parent alone; checking C afterwards checks the parent.
                        Dim nodeUnchecked As Boolean = True
                        For i = 0 To e.Node.Parent.Nodes.Count - 1
                            empNodeInfo = DirectCast(e.Node.Parent.Nodes(i).Tag, EmployeeTree.EmpNodeInfo)
                            If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 AndAlso Not e.Node.Parent.Nodes(i).Checked Then
                                nodeUnchecked = False
                                Exit For
                            End If
                        Next

                        ' If EACH sibling group is checked, check the parent
                        If nodeUnchecked Then
                            e.Node.Parent.Checked = True
                        End If
                    End If

                End If

            Else    ' Current operation is UNCHECKING
                ' uncheck current node's parent
                If e.Node.Parent IsNot Nothing Then
                    ' Any unchecked child makes its parent no longer fully checked.
                    e.Node.Parent.Checked = False
                End If
            End If

            ' Lowered before the list update so that later user clicks are handled again.
            _afterCheckDisalbled = False

            ' Update List Box 1 which contains names of groups to appear in the list
            UpdateListBox1()

        Catch ex As Exception
            _afterCheckDisalbled = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Throws away both result lists and rebuilds them from the current check marks. The caller's
    ''' original WhomToApply list object is replaced, not changed. When the whole organisation is
    ''' selected, the list box shows one entry, but _whomToApply still keeps the ids gathered by the
    ''' traversal.
    ''' </summary>
    Private Sub UpdateListBox1()
        Dim tmpEmployeeTreeId As Integer
        Dim tmpDataRows() As DataRow
        Dim i As Integer

        Try
            ' Populate _whomToApply and _whomToApplyNames based on the current checking state of the treeview...
            _whomToApply = New ArrayList
            _whomToApplyNames = New ArrayList

            _isEntireOrganisation = False
            ' Must run after the fresh lists are created and the flag is cleared, because it adds
            ' to both.
            TraverseTreeControl1ForFullCheckedNodes()

            ' Update UI...
            Me.Label1.Text = "The " & Terminology.Policy.ToLower & " applies to..."
            Me.ListBox1.Items.Clear()
            If _isEntireOrganisation Then
                Me.ListBox1.Items.Add("The Entire Organisation")
                _whomToApplyNames.Add("Entire Organisation")
            Else
                ' Not _isEntireOrganisation
                ' Populate ListBox1 based on the groups in the _dataTable1
                For i = 0 To _whomToApply.Count - 1
                    tmpEmployeeTreeId = CInt(_whomToApply(i))
                    ' The filter is built from an integer, so it always compares against a number.
                    tmpDataRows = _dataTable1.Select("EmployeeTreeID = " & tmpEmployeeTreeId)
                    ' An id with no matching row is left out of the names and the list box but
                    ' stays in _whomToApply.
                    If tmpDataRows.GetLength(0) > 0 Then
                        ' One and only one row should be selected
                        Me.ListBox1.Items.Add("The [" & tmpDataRows(0)("GroupName") & "] group")
                        Me._whomToApplyNames.Add(tmpDataRows(0)("GroupName"))
                    End If
                Next
            End If
        Catch ex As Exception
            ' If this fails partway, the two lists keep whatever was added before the error.
            MessageBox.Show(ex.Message, "Error in UpdateListBox1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Sets every descendant depth-first to the given state. Expand is only reached for nodes that
    ''' have children, so leaves are left as they are. Callers raise _afterCheckDisalbled first so
    ''' these changes do not trigger the handler's rules.
    ''' </summary>
    Private Sub CheckOrUncheckChildNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim i As Integer
        For i = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = checked
            Me.CheckOrUncheckChildNode(curNode.Nodes(i), checked)
            curNode.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Checking marks every ancestor up to the root. Unchecking clears the parent only when none of
    ''' its children are checked, and then repeats the same test one level up. For example,
    ''' unchecking B while its sibling C is still checked leaves the parent checked.
    ''' </summary>
    Private Sub CheckOrUncheckParentNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim i As Integer
        Dim check As Boolean = True

        Try
            ' Check or uncheck parent node based on the checking state of THIS node
            If curNode.Parent IsNot Nothing Then
                ' Here, we only want to uncheck the parent node when ALL children of that 
                ' parent are unchecked.
                If Not checked Then
                    For i = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked Then
                            check = False
                            Exit For
                        End If
                    Next
                End If

                If check Then
                    curNode.Parent.Checked = checked
                    CheckOrUncheckParentNode(curNode.Parent, checked)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Collects the highest fully checked groups. A checked group that passes
    ''' CheckIfFullCheckedNode is recorded and its subtree is not searched; otherwise its children
    ''' are searched. Non-group nodes are skipped without recursion. For example, with A checked
    ''' holding B fully checked and C unchecked, A fails the test, B is recorded, and C is searched
    ''' for checked groups inside it.
    ''' </summary>
    Private Sub TraverseTreeControl1ForFullCheckedNodes(Optional ByVal parentNode As Node = Nothing)
        Dim i As Integer
        Dim curNode As Node
        Dim empNodeInfo As EmployeeTree.EmpNodeInfo

        ' Put the EmployeeTreeId of the full-checked node into _whomToApply

        If parentNode Is Nothing Then
            For i = 0 To TreeControl1.Nodes.Count - 1
                curNode = TreeControl1.Nodes(i)
                empNodeInfo = DirectCast(curNode.Tag, EmployeeTree.EmpNodeInfo)
                If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    If curNode.Checked Then
                        If Me.CheckIfFullCheckedNode(curNode) Then
                            Me._whomToApply.Add(empNodeInfo.EmployeeTreeId)
                            ' Any fully checked top-level group counts as the entire organisation,
                            ' whatever the state of the other top-level nodes.
                            Me._isEntireOrganisation = True
                        Else
                            Me.TraverseTreeControl1ForFullCheckedNodes(curNode)
                        End If
                    Else
                        Me.TraverseTreeControl1ForFullCheckedNodes(curNode)
                    End If
                End If
            Next
        Else
            For i = 0 To parentNode.Nodes.Count - 1
                curNode = parentNode.Nodes(i)
                empNodeInfo = DirectCast(curNode.Tag, EmployeeTree.EmpNodeInfo)
                If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    If curNode.Checked Then
                        If Me.CheckIfFullCheckedNode(curNode) Then
                            Me._whomToApply.Add(empNodeInfo.EmployeeTreeId)
                        Else
                            Me.TraverseTreeControl1ForFullCheckedNodes(curNode)
                        End If
                    Else
                        Me.TraverseTreeControl1ForFullCheckedNodes(curNode)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns True when every descendant group is checked, at any depth. Employee nodes and the
    ''' parent's own mark are not looked at, so a group that holds only employees, or has no
    ''' children, returns True.
    ''' </summary>
    Private Function CheckIfFullCheckedNode(ByVal parentNode As Node) As Boolean
        Dim empNodeInfo As EmployeeTree.EmpNodeInfo
        Dim res As Boolean = True
        Dim i As Integer
        Dim curNode As Node

        For i = 0 To parentNode.Nodes.Count - 1
            curNode = parentNode.Nodes(i)
            empNodeInfo = DirectCast(curNode.Tag, EmployeeTree.EmpNodeInfo)
            If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                ' If the child node is a employee node, just ignore it

                ' If the child node is a group node, then it must be all-checked and all of it's children are also all-checked
                If Not curNode.Checked Then
                    res = False
                    Exit For
                Else
                    If Not Me.CheckIfFullCheckedNode(curNode) Then
                        res = False
                        Exit For
                    End If
                End If
            End If
        Next

        Return res
    End Function

#End Region

#Region "OkButton and CancelButton"

    ''' <summary>
    ''' After OK, the caller reads WhomToApply and WhomToApplyNames, which reflect the last
    ''' UpdateListBox1 run.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The result lists keep the user's edits even after Cancel, so callers need to check
    ''' DialogResult before reading them.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Properties"

    ' Here WhomToApplyNames is an ArrayList of string, always read-only
    Public ReadOnly Property WhomToApplyNames() As ArrayList
        Get
            ' Nothing until the form has loaded; it holds either the single "Entire Organisation"
            ' name or raw GroupName values.
            Return Me._whomToApplyNames
        End Get
    End Property

    ' WhomToApply is an ArrayList of node.TAG.EmployeeTreeId (integer)
    Public Property WhomToApply() As ArrayList
        Get
            ' Before Load this returns the list the caller assigned; afterwards it returns a fresh
            ' list built from the tree.
            Return Me._whomToApply
        End Get
        Set(ByVal Value As ArrayList)
            ' Needs to be set before the form loads for the initial check marks to be applied;
            ' Nothing or an empty list leaves the tree unchecked.
            Me._whomToApply = Value
        End Set
    End Property

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            ' Only stored here and handed to EmployeeTree when the tree is filled.
            Me._mainForm = Value
        End Set
    End Property

#End Region

End Class
