Imports Crownwood.DotNetMagic.Controls

Public Class SelectPoliciesForm
    ''' <summary>
    ''' Must be set through the MainForm property before the form loads, because loading the tree
    ''' and the OK message both read it.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' While True, AfterCheck returns without acting, so ticks set by code do not cascade again.
    ''' </summary>
    Private _afterCheckDisalbled As Boolean
    ''' <summary>
    ''' Holds PolicyTreeID values: on entry the IDs to pre-tick (may be Nothing), after OK the IDs
    ''' of every ticked node.
    ''' </summary>
    Private _whatToEmailArr As ArrayList
    Private _whomToEmailArr As ArrayList

    ''' <summary>
    ''' Stays Nothing until Load has run.
    ''' </summary>
    ReadOnly Property WhomToEmailArr() As ArrayList
        Get
            Return _whomToEmailArr
        End Get
    End Property

    Property WhatToEmailArr() As ArrayList
        Get
            Return _whatToEmailArr
        End Get
        Set(ByVal value As ArrayList)
            _whatToEmailArr = value
        End Set
    End Property


    ''' <summary>
    ''' Write-only, so callers hand the owner in but cannot read it back.
    ''' </summary>
    WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Any exception, such as MainForm not having been set, is shown in a message box instead of
    ''' stopping the dialog.
    ''' </summary>
    Private Sub SelectPoliciesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.TreeControl1.AutoEdit = False
            Me.TreeControl1.LineVisibility = LineBoxVisibility.Nowhere
            Me.TreeControl1.CheckStates = CheckStates.TwoStateCheck
            PopulateTreeControl1()

            If Not _whatToEmailArr Is Nothing Then
                ' The flag is raised so that only nodes whose own ID is listed get ticked, with no
                ' ticking of their children or parents; with IDs {5}, node 5 is ticked even if its
                ' children are not.
                _afterCheckDisalbled = True
                ' check the nodes whose policyTreeIDs are in _whatToEmailArr
                TraverseTreeControlToInit()
                _afterCheckDisalbled = False
            End If

            ' The recipient list is rebuilt on every load and does not depend on the tree.
            _whomToEmailArr = New ArrayList()
            _whomToEmailArr.Add("recipient1@mail.example")
            _whomToEmailArr.Add("recipient2@mail.example")

        Catch ex As Exception
            ' Clears the flag so that a failure during pre-ticking does not leave the tree
            ' ignoring user clicks.
            _afterCheckDisalbled = False
            MessageBox.Show(ex.Message, "Error in SelectPoliciesForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub PopulateTreeControl1()

        ' The owner's PolicyTree fills the control, and each node's Tag is expected to be a
        ' PolicyTree.TNodeInfo; the traversals below cast it without checking.
        _mainForm.PolicyTree.RefreshPolicyTree(Me.TreeControl1)
    End Sub

    ''' <summary>
    ''' Keeps the rule that a ticked node has all its ancestors and descendants ticked, and that a
    ''' parent is cleared once none of its children is ticked.
    ''' </summary>
    Private Sub TreeControl1_AfterCheck(ByVal tc As TreeControl, ByVal e As NodeEventArgs) Handles TreeControl1.AfterCheck
        Dim uncheckTrigger As Boolean
        Dim i As Integer
        Try
            If Not _afterCheckDisalbled Then

                ' Raised before any node is changed in code and lowered afterwards, so the nested
                ' changes do not re-enter this handler.
                _afterCheckDisalbled = True
                ' all descendant nodes should always be checked(unchecked)
                CheckOrUncheckChildNode(e.Node, e.Node.Checked)

                If e.Node.Checked Then
                    ' all ancestor nodes should always be checked
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    ' clicking a tree node whose status gets unchecked
                    ' now see if a sibling is still checked
                    uncheckTrigger = True
                    ' The loop also sees e.Node itself, which is already clear here, so only a
                    ' ticked sibling keeps the parent ticked; for example, clearing B while its
                    ' sibling C is ticked leaves parent A ticked.
                    If Not e.Node.Parent Is Nothing Then
                        For i = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked Then
                                uncheckTrigger = False
                                Exit For
                            End If
                        Next
                    Else
                        ' A top-level node has no parent to clear.
                        uncheckTrigger = False
                    End If

                    If uncheckTrigger Then
                        CheckOrUncheckParentNode(e.Node, False)
                    End If
                End If

                _afterCheckDisalbled = False
            End If
        Catch ex As Exception
            _afterCheckDisalbled = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Depth first: each child is set before its own children, and curNode is expanded only when it
    ''' has children.
    ''' </summary>
    Private Sub CheckOrUncheckChildNode(ByVal curNode As Node, ByVal [checked] As Boolean)
        For i As Integer = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = [checked]
            Me.CheckOrUncheckChildNode(curNode.Nodes(i), [checked])
            curNode.Expand()
        Next
    End Sub

    ''' <summary>
    ''' With True, every ancestor is ticked up to the root. With False, each level is cleared only
    ''' if no sibling at that level is still ticked, and the climb stops at the first level that
    ''' still has one.
    ''' </summary>
    Private Sub CheckOrUncheckParentNode(ByVal curNode As Node, ByVal [checked] As Boolean)
        Dim uncheckTrigger As Boolean = True
        Dim i As Integer

        Try
            If Not curNode.Parent Is Nothing Then
                If [checked] = False Then
                    For i = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked Then
                            uncheckTrigger = False
                            Exit For
                        End If
                    Next
                End If

                If uncheckTrigger = True Then
                    curNode.Parent.Checked = [checked]
                    Me.CheckOrUncheckParentNode(curNode.Parent, [checked])
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Pre-order walk from the roots, appending each ticked node's PolicyTreeID, so parents come
    ''' before their children; _whatToEmailArr must already be a list.
    ''' </summary>
    Private Sub TraverseTreeControlToPopArrayList(Optional ByVal pNode As Node = Nothing)
        Dim node As Node
        Dim nodeInfo_E As PolicyTree.TNodeInfo
        Dim i As Integer

        If pNode Is Nothing Then
            For i = 0 To Me.TreeControl1.Nodes.Count - 1
                node = Me.TreeControl1.Nodes(i)
                If node.Checked = True Then
                    nodeInfo_E = CType(node.Tag, PolicyTree.TNodeInfo)
                    _whatToEmailArr.Add(nodeInfo_E.PolicyTreeID)
                End If
                Me.TraverseTreeControlToPopArrayList(node)
            Next
        Else
            For i = 0 To pNode.Nodes.Count - 1
                node = pNode.Nodes(i)
                If node.Checked = True Then
                    nodeInfo_E = CType(node.Tag, PolicyTree.TNodeInfo)
                    _whatToEmailArr.Add(nodeInfo_E.PolicyTreeID)
                End If
                Me.TraverseTreeControlToPopArrayList(node)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Same walk as TraverseTreeControlToPopArrayList, but it ticks and expands nodes whose ID is
    ''' in _whatToEmailArr; the Contains lookup is linear for each node.
    ''' </summary>
    Private Sub TraverseTreeControlToInit(Optional ByVal pNode As Node = Nothing)
        Dim node As Node
        Dim nodeInfo_E As PolicyTree.TNodeInfo
        Dim i As Integer


        If pNode Is Nothing Then
            For i = 0 To Me.TreeControl1.Nodes.Count - 1
                node = Me.TreeControl1.Nodes(i)
                nodeInfo_E = CType(node.Tag, PolicyTree.TNodeInfo)

                If Me._whatToEmailArr.Contains(nodeInfo_E.PolicyTreeID) Then
                    node.Checked = True
                    node.Expand()
                End If
                Me.TraverseTreeControlToInit(node)
            Next
        Else
            For i = 0 To pNode.Nodes.Count - 1
                node = pNode.Nodes(i)
                nodeInfo_E = CType(node.Tag, PolicyTree.TNodeInfo)

                If Me._whatToEmailArr.Contains(nodeInfo_E.PolicyTreeID) Then
                    node.Checked = True
                    node.Expand()
                End If
                Me.TraverseTreeControlToInit(node)
            Next
        End If
    End Sub


    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The incoming selection is replaced before the tree is read, so the result reflects only
        ' what is ticked now.
        _whatToEmailArr = New ArrayList
        Me.TraverseTreeControlToPopArrayList()
        ' With nothing ticked the dialog stays open and DialogResult is left unset.
        If _whatToEmailArr.Count = 0 Then
            MessageBox.Show("No policy has been selected in the above.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

   
    ''' <summary>
    ''' Leaves WhatToEmailArr as it was.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set after InitializeComponent so that it replaces the designer's caption.
        Me.Text = "Select Policies"
    End Sub
End Class
