Imports Crownwood.DotNetMagic.Controls
''' <summary>
''' Collects the policies to be sent and ticks the staff who should receive them, then on Send
''' gathers every ticked employee with an address. The caller sets MainForm, and ManageEmailsForm
''' when the grid is used. Before the first Timer1 tick it calls either PopulateTreeControl1
''' (checked grid rows) or PopulateTreeControl1_1 (policy table), because both fill _whatToEmailArr,
''' which the tick reads to choose default recipients. Load only styles the trees and starts Timer1.
''' The tick loads the staff tree, ticks the defaults and loads _employeeTreeDataTable, which
''' AddToWhomToEmailArr needs for each address. After an OK result the caller reads WhomToEmailArr
''' and WhatToEmailArr.
''' </summary>
Public Class SendEmailForm2
    Private _mainForm As MainForm

    ''' <summary>
    ''' Source of the grid rows in PopulateTreeControl1, and the receiver of both lists when the
    ''' dialog was not filled from the handbook path.
    ''' </summary>
    Private _manageEmailsForm As ViewComplianceForm
    ''' <summary>
    ''' Holds PolicyTree.PolicyStatus values and is rebuilt by either populate method.
    ''' GetDefaultEmployeeTreeIdsArrayList reads it to find the groups.
    ''' </summary>
    Private _whatToEmailArr As ArrayList
    ''' <summary>
    ''' Stays Nothing until Send is clicked. Each Send replaces it with Dictionary(Of String,
    ''' String) entries keyed EmployeeTreeID, FullName and Email.
    ''' </summary>
    Private _whomToEmailArr As ArrayList
    ''' <summary>
    ''' Only PopulateTreeControl1_1 sets this, and nothing resets it. When True, Send does not touch
    ''' _manageEmailsForm.
    ''' </summary>
    Private _isFromCompileHandBook As Boolean
    ''' <summary>
    ''' Loaded last in Timer1_Tick. Every recipient lookup in AddToWhomToEmailArr filters this
    ''' table, so it must be loaded before Send builds the list.
    ''' </summary>
    Private _employeeTreeDataTable As DataTable

    Public ReadOnly Property WhomToEmailArr() As ArrayList
        Get
            Return _whomToEmailArr
        End Get
    End Property
    Public ReadOnly Property WhatToEmailArr() As ArrayList
        Get
            Return _whatToEmailArr
        End Get
    End Property
    Public WriteOnly Property ManageEmailsForm() As ViewComplianceForm
        Set(ByVal value As ViewComplianceForm)
            _manageEmailsForm = value
        End Set
    End Property
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property
    ''' <summary>
    ''' Timer1 is started here instead of loading the staff tree directly, so the loading happens on
    ''' the first tick after Load returns. CheckStates.Combo on TreeControl2 provides the per-node
    ''' Checked state that the traversals below read and set.
    ''' </summary>
    Private Sub SendEmailForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Send Email"

            Me.SplitContainer1.BackColor = Color.FromArgb(191, 219, 255)
            TreeControl1.SetTreeControlStyle(TreeControlStyles.FullRowSelect + TreeControlStyles.ShowRoot + TreeControlStyles.ShowLines)
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.None
            TreeControl1.IgnoreEnsureDisplayedH = True

            TreeControl2.AutoEdit = False
            TreeControl2.LineVisibility = LineBoxVisibility.None
            TreeControl2.CheckStates = CheckStates.Combo
            TreeControl2.IgnoreEnsureDisplayedH = True

            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SendEmailForm2_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' For each chosen policy it fetches that policy's employee group ids and merges them without
    ''' duplicates, then asks EmployeeTree for every employee under the merged groups. For example,
    ''' groups {3,5} and {5,7} merge to {3,5,7}. Any exception is shown in a message and the method
    ''' returns Nothing, which TraverseTreeControl2ToInit treats as "tick nothing".
    ''' </summary>
    Private Function GetDefaultEmployeeTreeIdsArrayList() As ArrayList
        Dim arr As ArrayList
        Try
            Dim status As PolicyTree.PolicyStatus
            Dim policyTreeID, i As Integer
            Dim tmpArr, uniqueArr As ArrayList
            uniqueArr = New ArrayList
            ' If no policy was populated, _whatToEmailArr is Nothing and the exception path
            ' returns Nothing. An empty list passes an empty group list on.
            For i = 0 To _whatToEmailArr.Count - 1
                status = CType(_whatToEmailArr(i), PolicyTree.PolicyStatus)
                policyTreeID = status.PolicyTreeID

                tmpArr = EmployeeTree.GetEmployeeGroupIds(_mainForm.PMFile.Database, policyTreeID)

                ' Add the new items to uniqueArr from tempArr if uniqueArr doesn't already contain the group.
                Dim j As Integer
                For j = 0 To tmpArr.Count - 1
                    ' Contains compares boxed values by Equals, so a group shared by several
                    ' policies is kept only once.
                    If Not uniqueArr.Contains(tmpArr(j)) Then
                        uniqueArr.Add(tmpArr(j))
                    End If
                Next
            Next

            arr = EmployeeTree.GetAllEmployeesUnderGroupIds(uniqueArr, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetDefaultEmployeeTreeIdsArrayList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            arr = Nothing
        End Try
        Return arr
    End Function
    ''' <summary>
    ''' Reads the grid on whichever tab of _manageEmailsForm is selected. Each row whose first cell
    ''' is True adds its second cell's text as a node and its Tag, a PolicyStatus, to
    ''' _whatToEmailArr.
    ''' </summary>
    Public Sub PopulateTreeControl1()
        Try
            TreeControl1.Nodes.Clear()

            _whatToEmailArr = New ArrayList
            Dim dgv As DataGridView
            If _manageEmailsForm.TabControl1.SelectedIndex = 0 Then
                dgv = _manageEmailsForm.DataGridView1
            ElseIf _manageEmailsForm.TabControl1.SelectedIndex = 1 Then
                dgv = _manageEmailsForm.DataGridView2
            Else
                ' Reached when a tab other than 0 or 1 is selected. The tree is already cleared
                ' and the list is already empty, and the empty list is not handed to the
                ' compliance form.
                Exit Sub
            End If
            Dim i As Integer
            For i = 0 To dgv.Rows.Count - 1
                Dim dgRow As DataGridViewRow = dgv.Rows(i)
                ' In VB, CType of Nothing to Boolean gives False, so an unset checkbox cell skips
                ' the row.
                If CType(dgRow.Cells(0).Value, Boolean) Then
                    Dim tmpNode As Node = New Node
                    tmpNode.Text = dgRow.Cells(1).Value.ToString
                    TreeControl1.Nodes.Add(tmpNode)
                    Dim status As PolicyTree.PolicyStatus = CType(dgRow.Tag, PolicyTree.PolicyStatus)
                    _whatToEmailArr.Add(status)
                End If
            Next

            _manageEmailsForm.WhatToEmailArr() = _whatToEmailArr
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Handbook path: reads every PolicyTree row in NodeOrder and marks the dialog so that Send
    ''' leaves _manageEmailsForm alone. When MainForm's PolicyTree.WhatToCompileArr is Nothing,
    ''' every non-deleted policy row is used. Otherwise only the listed ids are used, in that list's
    ''' order.
    ''' </summary>
    Public Sub PopulateTreeControl1_1()
        Try
            _isFromCompileHandBook = True

            TreeControl1.Nodes.Clear()

            _whatToEmailArr = New ArrayList

            Dim selectCmd As String = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"
            Dim dTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(selectCmd)

            Dim i As Integer
            If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                For i = 0 To dTable.Rows.Count - 1
                    ' The node type must equal the name of EnumNodeType.Policy, ignoring case (the
                    ' True argument), so folder or other node types are skipped.
                    If String.Compare(dTable.Rows(i).Item("NodeType").ToString, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                        If Not dTable.Rows(i).Item("Deleted") Then
                            Dim tmpNode As New Node
                            tmpNode.Text = CType(dTable.Rows(i).Item("PolicyName"), String)
                            TreeControl1.Nodes.Add(tmpNode)
                            Dim status As PolicyTree.PolicyStatus
                            status.PolicyTreeID = CType(dTable.Rows(i).Item("PolicyTreeID"), Integer)
                            status.PolicyName = CType(dTable.Rows(i).Item("PolicyName"), String)
                            Dim policyVersion As PolicyVersion = New PolicyVersion
                            ' The version parts are read from the row through PolicyVersion and
                            ' copied one by one into the status.
                            policyVersion.UpdateVersionFields(dTable.Rows(i))
                            status.PolicyMajor = policyVersion.PolicyMajor
                            status.PolicyMinor = policyVersion.PolicyMinor
                            status.PolicyBuild = policyVersion.PolicyBuild
                            status.PolicyRevision = policyVersion.PolicyRevision

                            _whatToEmailArr.Add(status)
                        End If
                    End If
                Next
            Else
                For i = 0 To _mainForm.PolicyTree.WhatToCompileArr.Count - 1
                    ' Builds a filter such as "PolicyTreeID = 12" and uses only the first matching
                    ' row. This branch checks the node type but not the Deleted column.
                    Dim dRows() As DataRow = dTable.Select("PolicyTreeID = " & _mainForm.PolicyTree.WhatToCompileArr(i))
                    If dRows.GetLength(0) > 0 Then
                        If String.Compare(dRows(0).Item("NodeType").ToString, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                            Dim tmpNode As New Node
                            tmpNode.Text = CType(dRows(0).Item("PolicyName"), String)
                            TreeControl1.Nodes.Add(tmpNode)
                            Dim status As PolicyTree.PolicyStatus
                            status.PolicyTreeID = CType(dRows(0).Item("PolicyTreeID"), Integer)
                            status.PolicyName = CType(dRows(0).Item("PolicyName"), String)
                            Dim policyVersion As PolicyVersion = New PolicyVersion
                            policyVersion.UpdateVersionFields(dRows(0))
                            status.PolicyMajor = policyVersion.PolicyMajor
                            status.PolicyMinor = policyVersion.PolicyMinor
                            status.PolicyBuild = policyVersion.PolicyBuild
                            status.PolicyRevision = policyVersion.PolicyRevision

                            _whatToEmailArr.Add(status)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1_1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the staff rows from BradanorCommData.EmpListDb in NodeOrder, and EmployeeTree builds
    ''' the nodes of TreeControl2 from them. This method has no handler of its own, so an exception
    ''' leaves Timer1_Tick.
    ''' </summary>
    Private Sub PopulateTreeControl2()
        Dim selectCmd As String = "SELECT * FROM EmployeeTree ORDER BY NodeOrder ASC"
        Dim dTable As DataTable = BradanorCommData.EmpListDb.ExecuteReader(selectCmd)
        Dim employeeTree As New EmployeeTree(dTable, TreeControl2)
        employeeTree.MainForm = _mainForm

        employeeTree.RefreshEmployeeTreeForSendEmail()
    End Sub 'PopulateTreeControl2
    ''' <summary>
    ''' Walks the tree depth first, starting at the top-level nodes when pNode is Nothing and at
    ''' pNode's children otherwise. It ticks only Employee nodes whose EmployeeTreeId is in the
    ''' list, and group nodes are visited but never ticked here. Every node's Tag must be an
    ''' EmpNodeInfo.
    ''' </summary>
    Private Sub TraverseTreeControl2ToInit(ByVal defaultEmployeeTreeIdsArrayList As ArrayList, Optional ByVal pNode As Node = Nothing)
        If Not defaultEmployeeTreeIdsArrayList Is Nothing Then
            Dim empNodeInfo As EmployeeTree.EmpNodeInfo
            Dim tmpNode As Node
            Dim i As Integer

            If pNode Is Nothing Then
                For i = 0 To TreeControl2.Nodes.Count - 1
                    tmpNode = TreeControl2.Nodes(i)
                    empNodeInfo = CType(tmpNode.Tag, EmployeeTree.EmpNodeInfo)
                    ' String.Compare without the ignore-case argument is case-sensitive, so
                    ' NodeType must match the Employee enum name exactly.
                    If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee)) = 0 Then
                        If defaultEmployeeTreeIdsArrayList.Contains(empNodeInfo.EmployeeTreeId) Then
                            tmpNode.Checked = True
                        End If
                    End If
                    TraverseTreeControl2ToInit(defaultEmployeeTreeIdsArrayList, tmpNode)
                Next
            Else
                For i = 0 To pNode.Nodes.Count - 1
                    tmpNode = pNode.Nodes(i)
                    empNodeInfo = CType(tmpNode.Tag, EmployeeTree.EmpNodeInfo)
                    If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(Module1.EnumEmpNodeType), Module1.EnumEmpNodeType.Employee)) = 0 Then
                        If defaultEmployeeTreeIdsArrayList.Contains(empNodeInfo.EmployeeTreeId) Then
                            tmpNode.Checked = True
                        End If
                    End If
                    TraverseTreeControl2ToInit(defaultEmployeeTreeIdsArrayList, tmpNode)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same walk as the init traversal but reads the ticks. Children are visited even when
    ''' their parent is unticked, so a ticked employee under an unticked group is still collected.
    ''' </summary>
    Private Sub TraverseTreeControl2ToPopWhomToEmailArr(Optional ByVal pNode As Node = Nothing)
        Dim empNodeInfo As EmployeeTree.EmpNodeInfo
        Dim tmpNode As Node
        Dim i As Integer

        If pNode Is Nothing Then
            For i = 0 To TreeControl2.Nodes.Count - 1
                tmpNode = TreeControl2.Nodes(i)
                If tmpNode.Checked Then
                    empNodeInfo = CType(tmpNode.Tag, EmployeeTree.EmpNodeInfo)
                    If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(Module1.EnumEmpNodeType), Module1.EnumEmpNodeType.Employee)) = 0 Then
                        AddToWhomToEmailArr(empNodeInfo.EmployeeTreeId)
                    End If
                End If
                TraverseTreeControl2ToPopWhomToEmailArr(tmpNode)
            Next
        Else
            For i = 0 To pNode.Nodes.Count - 1
                tmpNode = pNode.Nodes(i)
                If tmpNode.Checked Then
                    empNodeInfo = CType(tmpNode.Tag, EmployeeTree.EmpNodeInfo)
                    If String.Compare(empNodeInfo.NodeType, System.Enum.GetName(GetType(Module1.EnumEmpNodeType), Module1.EnumEmpNodeType.Employee)) = 0 Then
                        AddToWhomToEmailArr(empNodeInfo.EmployeeTreeId)
                    End If
                End If
                TraverseTreeControl2ToPopWhomToEmailArr(tmpNode)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Finds the non-deleted row for the id and skips it when Email is null or empty. For id 42
    ''' with names Ann and Lee it adds EmployeeTreeID "42", FullName "Ann Lee" and that Email. An
    ''' employee reached through two ticked nodes is added twice, because nothing removes
    ''' duplicates.
    ''' </summary>
    Private Sub AddToWhomToEmailArr(ByVal employeeTreeId As Integer)
        Try
            Dim dRows() As DataRow = _employeeTreeDataTable.Select("EmployeeTreeID = " & employeeTreeId & " AND Deleted = False")
            If dRows.GetLength(0) > 0 Then
                If Not IsDBNull(dRows(0).Item("Email")) Then
                    If Not String.IsNullOrEmpty(dRows(0).Item("Email").ToString) Then
                        Dim WhomToEmailDict As Dictionary(Of String, String) = New Dictionary(Of String, String)
                        WhomToEmailDict.Add("EmployeeTreeID", CStr(employeeTreeId))
                        WhomToEmailDict.Add("FullName", dRows(0).Item("FirstName").ToString & " " & dRows(0).Item("LastName").ToString)
                        WhomToEmailDict.Add("Email", dRows(0).Item("Email").ToString)
                        _whomToEmailArr.Add(WhomToEmailDict)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddToWhomToEmailArr", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub sendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sendButton.Click
        'Save users selection and close form
        _whomToEmailArr = New ArrayList
        ' The list is rebuilt from the current ticks on every click, so recipients from an earlier
        ' Send are dropped.
        TraverseTreeControl2ToPopWhomToEmailArr(Nothing)

        If Not _isFromCompileHandBook Then
            _manageEmailsForm.WhomToEmailArr = _whomToEmailArr
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Disabling first makes the tick run only once. The default ticks need the tree to exist, so
    ''' PopulateTreeControl2 runs before TraverseTreeControl2ToInit.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        PopulateTreeControl2()
        TraverseTreeControl2ToInit(GetDefaultEmployeeTreeIdsArrayList(), Nothing)

        _employeeTreeDataTable = EmployeeTree.GetEmployeeTreeDataTable()
    End Sub
    Private Sub clearSelectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearSelectionButton.Click
        ClearCheckBoxInTreeControl2(Nothing)
    End Sub
    ''' <summary>
    ''' Unticks every node at every level, both groups and employees, with the same
    ''' root-then-children recursion as the traversals.
    ''' </summary>
    Private Sub ClearCheckBoxInTreeControl2(Optional ByVal parentNode As Node = Nothing)
        Dim i As Integer
        If parentNode Is Nothing Then
            For i = 0 To TreeControl2.Nodes.Count - 1
                TreeControl2.Nodes(i).Checked = False
                ClearCheckBoxInTreeControl2(TreeControl2.Nodes(i))
            Next
        Else
            For i = 0 To parentNode.Nodes.Count - 1
                parentNode.Nodes(i).Checked = False
                ClearCheckBoxInTreeControl2(parentNode.Nodes(i))
            Next
        End If
    End Sub
End Class
