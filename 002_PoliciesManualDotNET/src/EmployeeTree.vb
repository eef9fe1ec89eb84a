Imports Crownwood.DotNetMagic.Controls

Public Class EmployeeTree
    ''' <summary>
    ''' In-memory employee tree table passed in by the caller. Every instance method reads and
    ''' edits rows here, and none of them writes back to a database. Soft deletes set the
    ''' Deleted column rather than removing rows.
    ''' </summary>
    Private _empTreeDataTable As DataTable
    Private _treeControl1 As TreeControl
    ''' <summary>
    ''' Id of the node being edited. UpdateGroupNodeDetails, UpdateEmployeeNodeDetails and the
    ''' two duplicate checks act on it, and DeleteEmployeeTreeNode resets it to 0.
    ''' </summary>
    Private _curEmployeeTreeId As Integer
    ''' <summary>
    ''' Scratch row array shared by many methods. The Refresh methods fill it with a
    ''' NodeOrder-sorted snapshot that the recursive AddChildNodes methods read, while
    ''' AddNewGroup and AddNewEmployee overwrite it. So a tree build must always start from a
    ''' Refresh call.
    ''' </summary>
    Private _foundRows() As DataRow
    ''' <summary>
    ''' Node recorded by CutTreeNode and consumed by PasteTreeNode. An EmployeeTreeId of 0, the
    ''' structure's default, means nothing has been cut, and pasting does not clear it.
    ''' </summary>
    Private _cutTreeNodeInfo As EmpNodeInfo
    ''' <summary>
    ''' Its ImagList1 supplies the node images and its ProdTitle the message caption, so it must
    ''' be set before any Refresh or paste.
    ''' </summary>
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Public Property CurEmployeeTreeId() As Integer
        Get
            Return _curEmployeeTreeId
        End Get
        Set(ByVal value As Integer)
            _curEmployeeTreeId = value
        End Set
    End Property

    Public ReadOnly Property CutEmployeeTreeId() As Integer
        Get
            ' Returns 0 until CutTreeNode has recorded a node.
            Return _cutTreeNodeInfo.EmployeeTreeId
        End Get
    End Property

    ''' <summary>
    ''' Stored as each tree node's Tag. Being a structure, a CType on the Tag yields a copy, so
    ''' changing that copy never alters the node.
    ''' </summary>
    Public Structure EmpNodeInfo
        Public EmployeeTreeId As Integer
        ''' <summary>
        ''' Holds the row's NodeType text, which is compared case-insensitively with the
        ''' EnumEmpNodeType names elsewhere.
        ''' </summary>
        Public NodeType As String
    End Structure

    Public Shared Function GetCreatedBy(ByVal empListDb As clsDatabase) As String
        Dim empListDataTable As DataTable
        Dim createdBy As String = String.Empty
        Try
            ' Takes the first employee row flagged CreatedBy. With no such row the result
            ' stays empty, and on any error a message box is shown and an empty string is
            ' returned.
            empListDataTable = empListDb.ExecuteReader("SELECT * FROM EmployeeTree WHERE NodeType = 'Employee' AND CreatedBy = True")
            If empListDataTable.Rows.Count > 0 Then
                ' The name is first name, a space, then last name, so "Ann" and "Lee" give
                ' "Ann Lee".
                createdBy = empListDataTable.Rows(0)("FirstName").ToString & " " & empListDataTable.Rows(0)("LastName").ToString
            End If
            Return createdBy
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetCreatedBy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    Public Shared Function GetModifiedBy(ByVal empListDb As clsDatabase) As String
        Dim empListDataTable As DataTable
        Dim modifiedBy As String = String.Empty
        Try
            ' Same lookup as GetCreatedBy, but on the ModifiedBy flag.
            empListDataTable = empListDb.ExecuteReader("SELECT * FROM EmployeeTree WHERE NodeType = 'Employee' AND ModifiedBy = True")
            If empListDataTable.Rows.Count > 0 Then
                modifiedBy = empListDataTable.Rows(0)("FirstName").ToString & " " & empListDataTable.Rows(0)("LastName").ToString
            End If
            Return modifiedBy
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetModifiedBy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    Public Shared Function GetApprovedBy(ByVal empListDb As clsDatabase) As String
        Dim empListDataTable As DataTable
        Dim approvedBy As String = String.Empty
        Try
            ' Same lookup as GetCreatedBy, but on the ApprovedBy flag.
            empListDataTable = empListDb.ExecuteReader("SELECT * FROM EmployeeTree WHERE NodeType = 'Employee' AND ApprovedBy = True")
            If empListDataTable.Rows.Count > 0 Then
                approvedBy = empListDataTable.Rows(0)("FirstName").ToString & " " & empListDataTable.Rows(0)("LastName").ToString
            End If
            Return approvedBy
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetApprovedBy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Removes policy links to employee nodes that are flagged or gone. The employee tree is
    ''' read from BradanorCommData.EmpListDb while the links live in pmDataBase, so the two are
    ''' matched in memory. No exceptions are caught here, so a failing query reaches the caller.
    ''' </summary>
    Public Shared Sub SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree(ByVal pmDataBase As clsDatabase)

        Dim strSQL As String = "SELECT * FROM EmployeeTree"
        ' The whole table is loaded once, including rows flagged Deleted, so each link can be
        ' checked without another query.
        Dim empTreeDataTable As DataTable = BradanorCommData.EmpListDb.ExecuteReader(strSQL)

        ' DISTINCT means each linked EmployeeTreeID is checked and deleted once, even when
        ' several policies refer to it.
        strSQL = "SELECT DISTINCT EmployeeTreeID FROM PolicyTreeEmployeeTree ORDER BY EmployeeTreeID ASC"
        Dim policyTreeEmployeeTreeDataTable As DataTable = pmDataBase.ExecuteReader(strSQL)

        Dim foundRows As DataRow()
        For i As Integer = 0 To policyTreeEmployeeTreeDataTable.Rows.Count - 1
            ' A link is kept only when its node is still in EmployeeTree and its Deleted flag
            ' is False. Every other case removes all rows for that id.
            foundRows = empTreeDataTable.Select("EmployeeTreeID = " & policyTreeEmployeeTreeDataTable.Rows(i)("EmployeeTreeID"))
            If foundRows.GetLength(0) > 0 Then
                'Check if the EmployeeTreeID in the PolicyTreeEmployeeTree table is deleted in the EmployeeTree table
                If foundRows(0)("Deleted") Then
                    'Delete after checking that the EmployeeTreeID in PolicyTreeEmployeeTable is actually deleted in the EmployeeTree table because there may be a case
                    'when the user deletes the node and then cancels it
                    strSQL = "DELETE FROM PolicyTreeEmployeeTree WHERE EmployeeTreeID = " & policyTreeEmployeeTreeDataTable.Rows(i)("EmployeeTreeID")
                    pmDataBase.ExecuteNonQuery(strSQL)
                End If
            Else
                'This can happen because when the node is deleted in the EmployeeTree table, all the subnodes including itself and the
                'referring policy ids are deleted from the PolicyTreeEmployeeTree table
                strSQL = "DELETE FROM PolicyTreeEmployeeTree WHERE EmployeeTreeID = " & policyTreeEmployeeTreeDataTable.Rows(i)("EmployeeTreeID")
                pmDataBase.ExecuteNonQuery(strSQL)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns every row, including those flagged Deleted, so callers must filter as needed.
    ''' </summary>
    Public Shared Function GetEmployeeTreeDataTable() As DataTable

        Dim strSQL As String
        strSQL = "SELECT * FROM EmployeeTree"

        Return BradanorCommData.EmpListDb.ExecuteReader(strSQL)
    End Function

    ''' <summary>
    ''' Retrieves employeegroupids for which the policy is applied from PolicyTreeEmployeeTree. There are cases when employee group(s) are deleted but
    ''' still the corresponding rows can be found in the PolicyTreeEmployeeTree table.
    ''' </summary>
    ''' <param name="pmDataBase"></param>
    ''' <param name="policyTreeId"></param>
    Public Shared Function GetEmployeeGroupIds(ByVal pmDataBase As clsDatabase, ByVal policyTreeId As Integer) As ArrayList
        ' Ids come back in the order the rows are read and are not checked against
        ' EmployeeTree, so ids of flagged or removed nodes are included. A policy with no rows
        ' gives an empty list.
        Dim strSQL As String = "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = " & policyTreeId
        Dim policyTreeEmployeeTreeDataTable As DataTable = pmDataBase.ExecuteReader(strSQL)

        Dim employeeTreeIdArrayList As New ArrayList
        For i As Integer = 0 To policyTreeEmployeeTreeDataTable.Rows.Count - 1
            employeeTreeIdArrayList.Add(policyTreeEmployeeTreeDataTable.Rows(i)("EmployeeTreeID"))
        Next

        Return employeeTreeIdArrayList
    End Function

    ''' <summary>
    ''' Get the group names of the selected row ids. We are passing the employeetreeids here from the PolicyTreeEmployeeTreetable
    ''' directly. Groups that can no longer be found are skipped.
    ''' </summary>
    ''' <param name="employeeTreeIdsArrayList"></param>
    Public Shared Function GetEmployeeGroupNames(ByVal employeeTreeIdsArrayList As ArrayList) As ArrayList
        Dim systemEmpTreeDataTable As DataTable
        Dim employeeGroupNames As New ArrayList

        'The reason this check is needed (although it could be handled in the GetAllEmployeesUnderGroupIds) because then the returned employeeTreeIdsArrayList
        'contains all the employeeIds of all the groups along with the All group id. So "All" will repeat in the returned arraylist.
        'And there is no point calling this function if All is the only group selected
        If employeeTreeIdsArrayList.Count = 1 AndAlso employeeTreeIdsArrayList(0) = 1 Then
            employeeGroupNames.Add("All")
            Return employeeGroupNames
        End If

        Dim strSQL As String
        For i As Integer = 0 To employeeTreeIdsArrayList.Count - 1
            ' One query per id, and the names come back in input order. A repeated id yields a
            ' repeated name, and since the query has no Deleted filter, a flagged group is
            ' still named.
            strSQL = "SELECT * FROM EmployeeTree WHERE EmployeeTreeID = " & employeeTreeIdsArrayList(i)
            systemEmpTreeDataTable = BradanorCommData.EmpListDb.ExecuteReader(strSQL)
            If systemEmpTreeDataTable.Rows.Count > 0 Then 'This check is there in case the group is deleted.
                employeeGroupNames.Add(systemEmpTreeDataTable.Rows(0)("GroupName"))
            End If
        Next

        Return employeeGroupNames
    End Function

    ''' <summary>
    ''' Collects the ids of employee rows found below each given node, depth first and in
    ''' NodeOrder within each level. The given ids themselves are never added. Overlapping
    ''' inputs, such as 1 together with one of its subgroups, add the same employees twice.
    ''' </summary>
    Public Shared Function GetAllEmployeesUnderGroupIds(ByVal employeeTreeIdsArrayList As ArrayList, Optional ByVal includeDeleted As Boolean = True) As ArrayList
        Dim employeeIdsArrayList As New ArrayList

        For i As Integer = 0 To employeeTreeIdsArrayList.Count - 1
            TraverseEmployeeTreeForAllEmployeesUnderGroupId(CInt(employeeTreeIdsArrayList(i)), employeeIdsArrayList, includeDeleted)
        Next
        Return employeeIdsArrayList
    End Function

    ''' <summary>
    ''' Adds each employee child of pNodeId and recurses into each group child; rows of any
    ''' other NodeType are ignored. With includeDeleted False, a flagged group is skipped
    ''' together with its whole subtree, because the walk never reaches its children.
    ''' </summary>
    Private Shared Sub TraverseEmployeeTreeForAllEmployeesUnderGroupId(ByVal pNodeId As Integer, ByVal employeeIdsArrayList As ArrayList, ByVal includeDeleted As Boolean)
        Dim strSQL As String
        If includeDeleted Then
            strSQL = "SELECT * FROM EmployeeTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
        Else
            strSQL = "SELECT * FROM EmployeeTree WHERE PNodeID = " & pNodeId & " AND Deleted = False ORDER BY NodeOrder ASC"
        End If
        Dim employeeTreeDataTable As DataTable = BradanorCommData.EmpListDb.ExecuteReader(strSQL)

        For i As Integer = 0 To employeeTreeDataTable.Rows.Count - 1
            ' The match against the enum name ignores case, so "employee" and "Employee" both
            ' count.
            If String.Compare(employeeTreeDataTable.Rows(i)("NodeType").ToString, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                employeeIdsArrayList.Add(employeeTreeDataTable.Rows(i)("EmployeeTreeID"))
            ElseIf String.Compare(employeeTreeDataTable.Rows(i)("NodeType").ToString, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                TraverseEmployeeTreeForAllEmployeesUnderGroupId(CInt(employeeTreeDataTable.Rows(i)("EmployeeTreeID")), employeeIdsArrayList, includeDeleted)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Maps each id that still has a row to a display name. Dictionary.Add throws
    ''' ArgumentException if the same id appears twice in the input, and nothing here catches
    ''' it.
    ''' </summary>
    Public Shared Function GetEmployeeGroupNamesDic(ByVal employeeTreeIdArrayList As ArrayList) As Dictionary(Of Integer, String)
        Dim systemEmpTreeDataTable As DataTable
        Dim employeeGroupNames As New Generic.Dictionary(Of Integer, String)

        For i As Integer = 0 To employeeTreeIdArrayList.Count - 1
            Dim strSQL As String = "SELECT * FROM EmployeeTree WHERE EmployeeTreeID = " & employeeTreeIdArrayList(i)
            systemEmpTreeDataTable = BradanorCommData.EmpListDb.ExecuteReader(strSQL)
            If systemEmpTreeDataTable.Rows.Count > 0 Then 'This check is there in case the group is deleted.
                Dim employeeTreeName As String
                ' Id 1 is always named "All" once its row is found, whatever its GroupName
                ' column holds.
                If employeeTreeIdArrayList(i) = 1 Then
                    employeeTreeName = "All"
                Else
                    employeeTreeName = systemEmpTreeDataTable.Rows(0)("GroupName")
                End If
                employeeGroupNames.Add(employeeTreeIdArrayList(i), employeeTreeName)
            End If
        Next

        Return employeeGroupNames
    End Function

    ''' <summary>
    ''' Rebuilds the maintenance tree from scratch, starting from rows with PNodeID 0, which
    ''' become the roots. Edits made to the table since the last call appear only after this
    ''' runs.
    ''' </summary>
    Public Sub RefreshEmployeeTree()
        Try
            _treeControl1.Nodes.Clear()
            ' An empty filter returns every current row in one NodeOrder sort. The recursion
            ' then picks out each level by PNodeID, so siblings appear in NodeOrder.
            _foundRows = _empTreeDataTable.Select("", "NodeOrder ASC")
            AddChildNodes(0)
            'Don't want the user to collapse the treeview
            _treeControl1.GroupAutoCollapse = False
            _treeControl1.ExpandAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshEmployeeTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same rebuild as RefreshEmployeeTree, but the nodes come from
    ''' AddChildNodesForWhomToApply, which sets the check states used when choosing who a policy
    ''' applies to.
    ''' </summary>
    Public Sub RefreshEmployeeTreeForWhomToApply()
        Try
            _treeControl1.Nodes.Clear()
            _foundRows = _empTreeDataTable.Select("", "NodeOrder ASC")
            AddChildNodesForWhomToApply(0)
            'Don't want the user to collapse the treeview
            _treeControl1.GroupAutoCollapse = False
            _treeControl1.ExpandAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshEmployeeTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same rebuild, using the e-mail labels and check states set by AddChildNodesForSendEmail.
    ''' </summary>
    Public Sub RefreshEmployeeTreeForSendEmail()
        Try
            _treeControl1.Nodes.Clear()
            _foundRows = _empTreeDataTable.Select("", "NodeOrder ASC")
            AddChildNodesForSendEmail(0)
            'Don't want the user to collapse the treeview
            _treeControl1.GroupAutoCollapse = False
            _treeControl1.ExpandAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshEmployeeTreeForSendEmail", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same rebuild for compliance recording; no check states are changed by its node builder.
    ''' </summary>
    Public Sub RefreshEmployeeTreeForManualCompliance()
        Try
            _treeControl1.Nodes.Clear()
            _foundRows = _empTreeDataTable.Select("", "NodeOrder ASC")
            AddChildNodesForManualCompliance(0)
            'Don't want the user to collapse the treeview
            _treeControl1.GroupAutoCollapse = False
            _treeControl1.ExpandAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshEmployeeTreeForManualCompliance", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a node for each live row whose PNodeID equals pNodeId, under parentNode or as a
    ''' root when it is Nothing, then recurses into that row. Each call scans the whole
    ''' snapshot, so building n rows costs about n squared row checks. A row flagged Deleted is
    ''' skipped, and so is everything beneath it.
    ''' </summary>
    Private Sub AddChildNodes(ByVal pNodeId As Integer, Optional ByVal parentNode As Node = Nothing)
        Dim row1 As DataRow
        Dim currentNode As Node
        Dim empNodeInfo1 As EmpNodeInfo

        currentNode = Nothing
        For i As Integer = 0 To _foundRows.GetLength(0) - 1
            row1 = _foundRows(i)
            'This row statetement is put because if the user cancels the edit the row gets deleted and may cause
            'the crash of application
            If row1.RowState <> DataRowState.Deleted AndAlso Not row1("Deleted") AndAlso CInt(row1("PNodeID")) = pNodeId Then
                empNodeInfo1.EmployeeTreeId = row1("EmployeeTreeID")
                empNodeInfo1.NodeType = row1("NodeType")
                currentNode = New Node
                If String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    currentNode.Text = row1("GroupName")
                    currentNode.Image = _mainForm.ImagList1.Images(1)
                ElseIf String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                    ' Employee labels take the form "LastName, FirstName [Email]", for example
                    ' "Lee, Ann [address]".
                    currentNode.Text = row1("LastName") & ", " & row1("FirstName") & " [" & row1("Email") & "]"
                    currentNode.Image = _mainForm.ImagList1.Images(6)
                End If
                ' The Tag carries the id and type that the select, move, cut and paste methods
                ' read back.
                currentNode.Tag = empNodeInfo1

                If parentNode Is Nothing Then
                    _treeControl1.Nodes.Add(currentNode)
                Else
                    parentNode.Nodes.Add(currentNode)
                End If

                'Recursive traversal
                AddChildNodes(row1("EmployeeTreeID"), currentNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk as AddChildNodes. Group nodes keep the control's default check states, while
    ''' employee nodes get NodeCheckStates.None.
    ''' </summary>
    Private Sub AddChildNodesForWhomToApply(ByVal pNodeId As Integer, Optional ByVal parentNode As Node = Nothing)
        Dim row1 As DataRow
        Dim currentNode As Node
        Dim empNodeInfo1 As EmpNodeInfo

        currentNode = Nothing
        For i As Integer = 0 To _foundRows.GetLength(0) - 1
            row1 = _foundRows(i)
            'This row statetement is put because if the user cancels the edit the row gets deleted and may cause
            'the crash of application
            If Not row1("Deleted") AndAlso row1.RowState <> DataRowState.Deleted AndAlso CInt(row1("PNodeID")) = pNodeId Then
                empNodeInfo1.EmployeeTreeId = row1("EmployeeTreeID")
                empNodeInfo1.NodeType = row1("NodeType")
                If String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    currentNode = New Node
                    currentNode.Text = row1("GroupName")
                    currentNode.Image = _mainForm.ImagList1.Images(1)
                    currentNode.Tag = empNodeInfo1
                ElseIf String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                    currentNode = New Node
                    currentNode.Text = row1("LastName") & ", " & row1("FirstName") & " [" & row1("Email") & "]"
                    currentNode.Image = _mainForm.ImagList1.Images(6)
                    currentNode.Tag = empNodeInfo1
                    currentNode.CheckStates = NodeCheckStates.None
                End If

                If parentNode Is Nothing Then
                    _treeControl1.Nodes.Add(currentNode)
                Else
                    parentNode.Nodes.Add(currentNode)
                End If

                'Recursive traversal
                AddChildNodesForWhomToApply(row1("EmployeeTreeID"), currentNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk as AddChildNodes. Here group nodes get NodeCheckStates.None, and employee
    ''' nodes keep the default only when they have an address.
    ''' </summary>
    Private Sub AddChildNodesForSendEmail(ByVal pNodeId As Integer, Optional ByVal parentNode As Node = Nothing)
        Dim row1 As DataRow
        Dim currentNode As Node = Nothing
        Dim empNodeInfo1 As EmpNodeInfo
        Dim email As String

        For i As Integer = 0 To _foundRows.GetLength(0) - 1
            row1 = _foundRows(i)
            'This row statetement is put because if the user cancels the edit the row gets deleted and may cause
            'the crash of application
            If Not row1("Deleted") AndAlso row1.RowState <> DataRowState.Deleted AndAlso CInt(row1("PNodeID")) = pNodeId Then
                empNodeInfo1.EmployeeTreeId = row1("EmployeeTreeID")
                empNodeInfo1.NodeType = row1("NodeType")
                If String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    currentNode = New Node
                    currentNode.Text = row1("GroupName")
                    currentNode.Image = _mainForm.ImagList1.Images(1)
                    currentNode.Tag = empNodeInfo1
                    currentNode.CheckStates = NodeCheckStates.None
                ElseIf String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                    email = String.Empty
                    'Just to avoid the error when the user imports the employee from outlook and email is null
                    If Not IsDBNull(row1("Email")) AndAlso Not String.IsNullOrEmpty(row1("Email").ToString) Then
                        email = row1("Email").ToString
                    End If
                    currentNode = New Node
                    ' An employee without an address is labelled "[No email]" and gets
                    ' NodeCheckStates.None, giving for example "Lee, Ann [No email]".
                    If String.IsNullOrEmpty(email) Then
                        currentNode.Text = row1("LastName") & ", " & row1("FirstName") & " [No email]"
                        currentNode.CheckStates = NodeCheckStates.None
                    Else
                        currentNode.Text = row1("LastName") & ", " & row1("FirstName") & " [" & email & "]"
                    End If
                    currentNode.Image = _mainForm.ImagList1.Images(6)
                    currentNode.Tag = empNodeInfo1
                End If

                If parentNode Is Nothing Then
                    _treeControl1.Nodes.Add(currentNode)
                Else
                    parentNode.Nodes.Add(currentNode)
                End If

                'Recursive traversal
                AddChildNodesForSendEmail(row1("EmployeeTreeID"), currentNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk as AddChildNodes, with no check states set. An employee with no address gets
    ''' empty brackets, for example "Lee, Ann []".
    ''' </summary>
    Private Sub AddChildNodesForManualCompliance(ByVal pNodeId As Integer, Optional ByVal parentNode As Node = Nothing)
        Dim row1 As DataRow
        Dim currentNode As Node = Nothing
        Dim empNodeInfo1 As EmpNodeInfo
        Dim email As String

        For i As Integer = 0 To _foundRows.GetLength(0) - 1
            row1 = _foundRows(i)
            'This row statetement is put because if the user cancels the edit the row gets deleted and may cause
            'the crash of application
            If Not row1("Deleted") AndAlso row1.RowState <> DataRowState.Deleted AndAlso CInt(row1("PNodeID")) = pNodeId Then
                empNodeInfo1.EmployeeTreeId = row1("EmployeeTreeID")
                empNodeInfo1.NodeType = row1("NodeType")
                If String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                    currentNode = New Node
                    currentNode.Text = row1("GroupName")
                    currentNode.Image = _mainForm.ImagList1.Images(1)
                    currentNode.Tag = empNodeInfo1
                ElseIf String.Compare(empNodeInfo1.NodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                    email = String.Empty
                    'Just to avoid the error when the user imports the employee from outlook and email is null
                    If Not IsDBNull(row1("Email")) AndAlso Not String.IsNullOrEmpty(row1("Email").ToString) Then
                        email = row1("Email").ToString
                    End If
                    currentNode = New Node
                    currentNode.Text = row1("LastName") & ", " & row1("FirstName") & " [" & email & "]"
                    currentNode.Image = _mainForm.ImagList1.Images(6)
                    currentNode.Tag = empNodeInfo1
                End If

                If parentNode Is Nothing Then
                    _treeControl1.Nodes.Add(currentNode)
                Else
                    parentNode.Nodes.Add(currentNode)
                End If

                'Recursive traversal
                AddChildNodesForManualCompliance(row1("EmployeeTreeID"), currentNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a "New Group" row as the last child of the selected node and returns the new id.
    ''' With nothing selected it returns True without adding anything and leaves
    ''' newEmployeeTreeId unchanged. The tree is not rebuilt here, so a Refresh is needed to
    ''' show the row.
    ''' </summary>
    Public Function AddNewGroup(ByRef newEmployeeTreeId As Integer) As Boolean
        Dim empNodeInfo1 As EmpNodeInfo
        Dim newRow As DataRow
        Try
            If _treeControl1.SelectedNode Is Nothing = False Then
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)
                newRow = _empTreeDataTable.NewRow
                newRow("GroupName") = "New Group"
                ' Depth is the parent's Depth plus one, and NodeOrder is one past the highest
                ' NodeOrder among all of the parent's children. For example, children at 1, 2
                ' and 3 give the new group 4, and no children gives 1.
                newRow("Depth") = GetNextDepth(empNodeInfo1)
                newRow("NodeOrder") = GetNextNodeOrder(empNodeInfo1)
                newRow("PNodeID") = GetPNodeID(empNodeInfo1)
                newRow("NodeType") = EnumEmpNodeType.Group.ToString
                newRow("Deleted") = False
                _empTreeDataTable.Rows.Add(newRow)
                'The last row is the one with the highest EmployeeTreeId
                _foundRows = _empTreeDataTable.Select("", "EmployeeTreeID ASC")
                newEmployeeTreeId = _foundRows(_foundRows.GetLength(0) - 1)("EmployeeTreeID")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddGroup", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a "New Name" employee under the selected node, after the existing employee children
    ''' but before the groups, which are renumbered to follow it. This keeps employees ahead of
    ''' groups among siblings. It returns False with a message on error and True otherwise,
    ''' including when nothing is selected.
    ''' </summary>
    Public Function AddNewEmployee(ByRef newEmployeeTreeId As Integer) As Boolean
        Dim empNodeInfo1 As EmpNodeInfo
        Dim row1, newRow As DataRow
        Dim nodeOrderReturned As Integer
        Try
            If _treeControl1.SelectedNode Is Nothing = False Then
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)
                newRow = _empTreeDataTable.NewRow
                newRow("FirstName") = "New Name"
                newRow("LastName") = "New Name"
                newRow("Depth") = GetNextDepth(empNodeInfo1)
                ' Only employee siblings are counted, so the new employee lands just after the
                ' last employee.
                nodeOrderReturned = GetNextNodeOrder(empNodeInfo1, True)
                newRow("NodeOrder") = nodeOrderReturned
                newRow("PNodeID") = GetPNodeID(empNodeInfo1)
                newRow("NodeType") = EnumEmpNodeType.Employee.ToString
                newRow("Deleted") = False
                _empTreeDataTable.Rows.Add(newRow)
                'The last row is the one with the highest EmployeeTreeId
                _foundRows = _empTreeDataTable.Select("", "EmployeeTreeID ASC")
                newEmployeeTreeId = _foundRows(_foundRows.GetLength(0) - 1)("EmployeeTreeID")

                'Regenerate the node order of all the groups after the newly added employee group under same PNodeId so that the newly added employee does not gets overwrite
                _foundRows = _empTreeDataTable.Select("PNodeID = " & empNodeInfo1.EmployeeTreeId & " AND NodeType = 'Group'", "NodeOrder ASC")
                For i As Integer = 0 To _foundRows.GetLength(0) - 1
                    row1 = _foundRows(i)
                    row1("NodeOrder") = nodeOrderReturned + i + 1
                Next
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewEmployee", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Soft delete: the node and all its descendants get Deleted = True. They vanish from the
    ''' trees after a refresh but stay in the table, and
    ''' SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree later drops their policy links. An id
    ''' of 0 or less, or one not found, changes nothing and still returns True.
    ''' </summary>
    Public Function DeleteEmployeeTreeNode(ByVal employeeTreeId As Integer) As Boolean
        Dim row1 As DataRow
        Dim foundRows() As DataRow
        Dim pNodeId As Integer
        Try
            If employeeTreeId > 0 Then
                foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & employeeTreeId)
                If foundRows.GetLength(0) > 0 Then
                    row1 = foundRows(0)
                    pNodeId = row1("PNodeID")
                    row1("Deleted") = True
                    'Recursively delete all the child employee nodes
                    DeleteSubNode(employeeTreeId, False)
                    ' Clears the edit target, since it may point at a node that was just
                    ' flagged.
                    _curEmployeeTreeId = 0
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteEmployeeTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks every row under pNodeId depth first, either flagging it Deleted or removing it
    ''' with DataRow.Delete. Errors are shown in a message box but not passed on, so the caller
    ''' still reports success.
    ''' </summary>
    Private Sub DeleteSubNode(ByVal pNodeId As Integer, ByVal deletePermanently As Boolean)
        Dim foundRows() As DataRow
        Dim employeeTreeId As Integer

        Try
            foundRows = _empTreeDataTable.Select("PNodeID = " & pNodeId)
            For i As Integer = 0 To foundRows.GetLength(0) - 1
                ' The id is read before Delete, because a deleted row's current values can no
                ' longer be read.
                employeeTreeId = foundRows(i)("EmployeeTreeID")
                If deletePermanently Then
                    foundRows(i).Delete()
                Else
                    foundRows(i)("Deleted") = True
                End If
                'Recursive traversal
                DeleteSubNode(employeeTreeId, deletePermanently)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteSubNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up among its siblings by rewriting their NodeOrder as
    ''' 1 to n. It returns False when the node is not in the table or is the first group, since
    ''' a group may not move above an employee. It returns True with no change when nothing is
    ''' selected or the node is the top sibling.
    ''' </summary>
    Public Function MoveUpTreeNode() As Boolean
        Dim foundRows() As DataRow
        Dim currentRow As DataRow
        Dim empNodeInfo1 As EmpNodeInfo
        Dim pNodeId As Integer
        Dim currentNodeOrder As Integer
        Dim prevNodeOrder As Integer
        Dim empNodeType As String
        Try
            If _treeControl1.SelectedNode Is Nothing Then
                Return True
            Else
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)
                foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & empNodeInfo1.EmployeeTreeId)
                If foundRows.GetLength(0) > 0 Then
                    currentRow = foundRows(0)
                    pNodeId = currentRow("PNodeID")
                    currentNodeOrder = currentRow("NodeOrder")
                    empNodeType = currentRow("NodeType")
                    'Modify NodeOrder
                    prevNodeOrder = currentNodeOrder - 1
                    ' A NodeOrder of 1 gives prevNodeOrder 0, so the top node stays where it
                    ' is.
                    If prevNodeOrder > 0 Then
                        ' Siblings are taken from the table, so rows flagged Deleted are
                        ' counted in the renumbering.
                        foundRows = _empTreeDataTable.Select("PNodeID = " & pNodeId, "NodeOrder ASC")
                        'When the node type is Group then the employee node cannot be swapped place
                        If String.Compare(empNodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 AndAlso
                            IsFirstGroupNode(foundRows, empNodeInfo1.EmployeeTreeId) Then
                            Return False
                        End If
                        Dim i, j As Integer
                        Dim employeeTreeIdsArrayList As New ArrayList
                        ' Builds the new sibling order: slot prevNodeOrder takes the selected
                        ' id, and every other slot takes the next sibling from the sorted
                        ' list, skipping the selected one. For example, A, B, C, D with C
                        ' selected gives prevNodeOrder 2 and the list A, C, B, D. Continue Do
                        ' goes to the Loop While test, so filling stops once i reaches the
                        ' sibling count.
                        Do
                            i += 1
                            If i = prevNodeOrder Then
                                employeeTreeIdsArrayList.Add(empNodeInfo1.EmployeeTreeId)
                                Continue Do
                            Else
                                'Do while loop is needed because we could get the same EmployeeTreeIds because the depth and node order could be messed up
                                Do While foundRows(j)("EmployeeTreeID") = empNodeInfo1.EmployeeTreeId
                                    j += 1
                                Loop
                                employeeTreeIdsArrayList.Add(foundRows(j)("EmployeeTreeID"))
                                j += 1
                            End If
                        Loop While i < foundRows.GetLength(0)

                        'Update the NodeOrders for the all the items
                        For k As Integer = 0 To employeeTreeIdsArrayList.Count - 1
                            ' Each id gets its list position plus one, so A, C, B, D become
                            ' NodeOrder 1 to 4. This also closes any gaps or repeats in the
                            ' old numbering.
                            foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & employeeTreeIdsArrayList(k))
                            foundRows(0)("NodeOrder") = k + 1
                        Next
                    End If
                Else
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveUpTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when employeeTreeId is the first Group row in the NodeOrder-sorted list.
    ''' With no group rows the first-group id stays 0, so only an id of 0 would match.
    ''' </summary>
    Private Function IsFirstGroupNode(ByVal foundRows() As DataRow, ByVal employeeTreeId As Integer) As Boolean
        Dim firstGroupEmployeeTreeId As Integer
        Dim i As Integer
        For i = 0 To foundRows.GetLength(0) - 1
            If String.Compare(foundRows(i)("NodeType").ToString, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group), True) = 0 Then
                firstGroupEmployeeTreeId = foundRows(i)("EmployeeTreeID")
                Exit For
            End If
        Next

        If employeeTreeId = firstGroupEmployeeTreeId Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirror of MoveUpTreeNode, moving the node down one place. It refuses with False for the
    ''' last employee, so an employee cannot pass a group. When the node is already last among
    ''' its siblings, nothing changes and True is returned.
    ''' </summary>
    Public Function MoveDownTreeNode() As Boolean
        Dim foundRows() As DataRow
        Dim currentRow As DataRow
        Dim empNodeInfo1 As EmpNodeInfo
        Dim pNodeId As Integer
        Dim currentNodeOrder As Integer
        Dim nextNodeOrder As Integer
        Dim empNodeType As String
        Try
            If _treeControl1.SelectedNode Is Nothing Then
                Return True
            Else
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)
                foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & empNodeInfo1.EmployeeTreeId)
                If foundRows.GetLength(0) > 0 Then
                    currentRow = foundRows(0)
                    pNodeId = currentRow("PNodeID")
                    currentNodeOrder = currentRow("NodeOrder")
                    empNodeType = currentRow("NodeType")
                    'Modify NodeOrder
                    nextNodeOrder = currentNodeOrder + 1
                    foundRows = _empTreeDataTable.Select("PNodeID = " & pNodeId, "NodeOrder ASC")
                    'When the node type is Employee then the Group node cannot be swapped place
                    If String.Compare(empNodeType, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 AndAlso
                        IsEndEmployeeNode(foundRows, empNodeInfo1.EmployeeTreeId) Then
                        Return False
                    End If
                    ' A nextNodeOrder past the sibling count means the node is already last.
                    If nextNodeOrder <= foundRows.GetLength(0) Then
                        Dim i, j As Integer
                        Dim employeeTreeIdsArrayList As New ArrayList
                        ' For example, A, B, C with A selected gives nextNodeOrder 2. Slot 1
                        ' takes B after skipping A, slot 2 takes A, and slot 3 takes C, giving
                        ' B, A, C.
                        Do
                            i += 1
                            If i = nextNodeOrder Then
                                employeeTreeIdsArrayList.Add(empNodeInfo1.EmployeeTreeId)
                                Continue Do
                            Else
                                'Do while loop is needed because we could get the same EmployeeTreeIds because the depth and node order could be messed up
                                Do While foundRows(j)("EmployeeTreeID") = empNodeInfo1.EmployeeTreeId
                                    j += 1
                                Loop
                                employeeTreeIdsArrayList.Add(foundRows(j)("EmployeeTreeID"))
                                j += 1
                            End If
                        Loop While i < foundRows.GetLength(0)

                        'Update the NodeOrders for the all the items
                        For k As Integer = 0 To employeeTreeIdsArrayList.Count - 1
                            foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & employeeTreeIdsArrayList(k))
                            foundRows(0)("NodeOrder") = k + 1
                        Next
                    End If
                Else
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveDownTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only records the selected node's id and type; the table is not touched until
    ''' PasteTreeNode. When there is no selection, or the selection is a root node with no
    ''' parent, any earlier cut stays in place.
    ''' </summary>
    Public Sub CutTreeNode()
        Dim empNodeInfo1 As EmpNodeInfo
        Try
            If _treeControl1.SelectedNode Is Nothing Then
                Return
            ElseIf _treeControl1.SelectedNode.Parent Is Nothing Then
                Return
            Else
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)
                _cutTreeNodeInfo = empNodeInfo1
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CutTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the cut node under the selected node by rewriting its PNodeID, Depth and
    ''' NodeOrder, then renumbers its old siblings. Nothing happens when nothing was cut,
    ''' nothing is selected, the target is the cut node itself, or the target is already its
    ''' parent. A group cannot be pasted into its own subtree.
    ''' </summary>
    Public Sub PasteTreeNode()
        Dim PasteNodeEmployeeTreeId As Integer
        Dim PasteNodeParentEmployeeTreeId As Integer
        Dim PasteNodeDepth As Integer
        Dim empNodeInfo1 As EmpNodeInfo
        Dim foundRows() As DataRow
        Try
            If _cutTreeNodeInfo.EmployeeTreeId = 0 Then
                Return
            ElseIf _treeControl1.SelectedNode Is Nothing Then
                Return
            Else
                empNodeInfo1 = CType(_treeControl1.SelectedNode.Tag, EmpNodeInfo)

                'If the selected node and the cut node are the same then return
                If _cutTreeNodeInfo.EmployeeTreeId = empNodeInfo1.EmployeeTreeId Then
                    Return
                ElseIf _cutTreeNodeInfo.NodeType = System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group) AndAlso
                    IsSelNodeOneOfSubNodesOfCutNode(empNodeInfo1.EmployeeTreeId, _cutTreeNodeInfo.EmployeeTreeId) Then
                    'If the cut node is a group selected node is the subnode of that group then Cannot be pasted in this location.
                    MessageBox.Show("Cannot be pasted in this location.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return

                End If
                'Get pNodeId of the cut node
                foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & _cutTreeNodeInfo.EmployeeTreeId)
                ' If the cut row is no longer in the table, foundRows(0) throws and the catch
                ' shows the error.
                Dim cutNodePNodeId As Integer = foundRows(0)("PNodeID")

                Dim newParentNode As Integer = empNodeInfo1.EmployeeTreeId
                foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & empNodeInfo1.EmployeeTreeId)
                Dim newParentDepth As Integer = foundRows(0)("Depth")
                ' Pasting onto the node's current parent is ignored, so the sibling order is
                ' left unchanged.
                If newParentNode <> cutNodePNodeId Then
                    If String.Compare(_cutTreeNodeInfo.NodeType, "Group", True) = 0 Then
                        foundRows = _empTreeDataTable.Select("PNodeID = " & newParentNode, "NodeOrder ASC")
                        PasteNodeDepth = newParentDepth + 1
                        ' A group goes last: its NodeOrder is the new parent's child count
                        ' plus one, so three children give 4. The variable
                        ' PasteNodeEmployeeTreeId carries this NodeOrder.
                        PasteNodeEmployeeTreeId = foundRows.GetLength(0) + 1
                        PasteNodeParentEmployeeTreeId = newParentNode

                        foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & _cutTreeNodeInfo.EmployeeTreeId)
                        foundRows(0)("Depth") = PasteNodeDepth
                        foundRows(0)("NodeOrder") = PasteNodeEmployeeTreeId
                        foundRows(0)("PNodeID") = PasteNodeParentEmployeeTreeId

                    ElseIf String.Compare(_cutTreeNodeInfo.NodeType, "Employee", True) = 0 Then
                        foundRows = _empTreeDataTable.Select("PNodeID = " & newParentNode & " AND NodeType = 'Employee'", "NodeOrder ASC")
                        PasteNodeDepth = newParentDepth + 1
                        ' An employee goes after the existing employee children, and the
                        ' groups are shifted past it. For example, under a parent with one
                        ' employee at 1 and groups at 2 and 3, the employee gets 2 and the
                        ' groups become 3 and 4.
                        Dim newEmployeeNodeOrder As Integer = foundRows.GetLength(0) + 1
                        'Get the groups
                        Dim i As Integer
                        foundRows = _empTreeDataTable.Select("PNodeID = " & newParentNode & " AND NodeType = 'Group'", "NodeOrder ASC")
                        For i = 0 To foundRows.GetLength(0) - 1
                            foundRows(i)("NodeOrder") = newEmployeeNodeOrder + i + 1
                        Next
                        PasteNodeEmployeeTreeId = newEmployeeNodeOrder
                        PasteNodeParentEmployeeTreeId = newParentNode

                        foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & _cutTreeNodeInfo.EmployeeTreeId)
                        foundRows(0)("Depth") = PasteNodeDepth
                        foundRows(0)("NodeOrder") = PasteNodeEmployeeTreeId
                        foundRows(0)("PNodeID") = PasteNodeParentEmployeeTreeId
                    End If

                    ' The old siblings are renumbered 1 to n to close the gap, so A 1, cut 2,
                    ' B 3 becomes A 1, B 2.
                    foundRows = _empTreeDataTable.Select("PNodeID = " & cutNodePNodeId, "NodeOrder ASC")
                    For i As Integer = 0 To foundRows.GetLength(0) - 1
                        foundRows(i)("NodeOrder") = i + 1
                    Next
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PasteTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search for selNodeId among all descendants of pNode, including rows flagged
    ''' Deleted. With no match the function ends without a Return, which in Visual Basic yields
    ''' False.
    ''' </summary>
    Private Function IsSelNodeOneOfSubNodesOfCutNode(ByVal selNodeId As Integer, ByVal pNode As Integer) As Boolean

        Dim foundRows As DataRow() = _empTreeDataTable.Select("PNodeID = " & pNode)
        For i As Integer = 0 To foundRows.GetLength(0) - 1
            If foundRows(i)("EmployeeTreeID") = selNodeId Then
                Return True
            ElseIf IsSelNodeOneOfSubNodesOfCutNode(selNodeId, foundRows(i)("EmployeeTreeID")) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns True when employeeTreeId is the last Employee row in the NodeOrder-sorted list.
    ''' With no employees the stored id stays 0.
    ''' </summary>
    Private Function IsEndEmployeeNode(ByVal foundRows() As DataRow, ByVal employeeTreeId As Integer) As Boolean
        Dim endEmployeeEmployeeTreeId As Integer
        Dim i As Integer
        For i = 0 To foundRows.GetLength(0) - 1
            If String.Compare(foundRows(i)("NodeType").ToString, System.Enum.GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee), True) = 0 Then
                endEmployeeEmployeeTreeId = foundRows(i)("EmployeeTreeID")
            End If
        Next

        If employeeTreeId = endEmployeeEmployeeTreeId Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when another row that is not flagged Deleted, other than CurEmployeeTreeId, already
    ''' has this group name. Single quotes are doubled to keep the filter expression valid, so
    ''' O'Neil becomes O''Neil. A duplicate named "New Group", in any case, is not reported; the
    ''' function then ends without a Return, giving False.
    ''' </summary>
    Public Function SameGroupNameExists(ByVal groupName As String) As Boolean
        Dim foundRows() As DataRow
        foundRows = _empTreeDataTable.Select("GroupName = '" & Replace(groupName, "'", "''") & "' AND EmployeeTreeID <> " & _curEmployeeTreeId & " AND Deleted = False")
        If foundRows.GetLength(0) > 0 Then
            If String.Compare(groupName, "New Group", True) <> 0 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same check on Email, without the "New Group" exception.
    ''' </summary>
    Public Function SameEmailAddressExists(ByVal emailAddress As String) As Boolean
        Dim foundRows() As DataRow
        foundRows = _empTreeDataTable.Select("Email = '" & Replace(emailAddress, "'", "''") & "' AND EmployeeTreeID <> " & _curEmployeeTreeId & " AND Deleted = False")
        If foundRows.GetLength(0) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Renames the row at CurEmployeeTreeId. If that id has no row, foundRows(0) throws, a
    ''' message is shown and False is returned.
    ''' </summary>
    Public Function UpdateGroupNodeDetails(ByVal groupName As String) As Boolean
        Dim foundRows() As DataRow
        Try
            foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & _curEmployeeTreeId)
            foundRows(0)("GroupName") = groupName
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateGroupNodeDetails", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the three employee fields to the row at CurEmployeeTreeId, failing the same way
    ''' as UpdateGroupNodeDetails when the row is missing.
    ''' </summary>
    Public Function UpdateEmployeeNodeDetails(ByVal firstName As String, ByVal lastName As String, ByVal emailAddress As String) As Boolean
        Dim foundRows() As DataRow
        Try
            foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & _curEmployeeTreeId)
            foundRows(0)("FirstName") = firstName
            foundRows(0)("LastName") = lastName
            foundRows(0)("Email") = emailAddress
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateEmployeeNodeDetails", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the parent's Depth plus one, so a parent at Depth 2 gives 3. If the parent row
    ''' is missing, the function ends without a Return and gives 0.
    ''' </summary>
    Private Function GetNextDepth(ByVal empNodeInfo1 As EmpNodeInfo) As Integer
        Dim foundRows() As DataRow
        Dim row1 As DataRow
        foundRows = _empTreeDataTable.Select("EmployeeTreeID = " & empNodeInfo1.EmployeeTreeId)
        If foundRows.GetLength(0) > 0 Then
            row1 = foundRows(0)
            Return row1("Depth") + 1
        End If
    End Function

    ''' <summary>
    ''' Returns one past the highest NodeOrder among the parent's children, or among only its
    ''' employee children when isEmployee is True, and 1 when there are none. Flagged rows
    ''' count.
    ''' </summary>
    Private Function GetNextNodeOrder(ByVal empNodeInfo1 As EmpNodeInfo, Optional ByVal isEmployee As Boolean = False) As Integer
        Dim foundRows() As DataRow
        Dim row1 As DataRow
        Dim strSelect As String
        If isEmployee Then
            strSelect = "PNodeID = " & empNodeInfo1.EmployeeTreeId & " AND NodeType = 'Employee'"
        Else
            strSelect = "PNodeID = " & empNodeInfo1.EmployeeTreeId
        End If
        foundRows = _empTreeDataTable.Select(strSelect, "NodeOrder ASC")
        If foundRows.GetLength(0) > 0 Then
            row1 = foundRows(foundRows.GetLength(0) - 1)
            Return row1("NodeOrder") + 1
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' The selected node itself is the new row's parent, so its id is returned unchanged.
    ''' </summary>
    Private Function GetPNodeID(ByVal empNodeInfo1 As EmpNodeInfo) As Integer
        Return empNodeInfo1.EmployeeTreeId
    End Function

    ''' <summary>
    ''' Selects the tree node whose Tag holds employeeTreeId, checking each root before
    ''' searching its subtree. An id of 0 selects the first root, negative ids do nothing, and
    ''' an id not shown in the tree leaves the selection unchanged.
    ''' </summary>
    Public Sub SelectTreeNode(ByVal employeeTreeId As Integer)
        Dim empNodeInfo1 As EmpNodeInfo
        Dim currentNode As Node
        Dim i As Integer
        If employeeTreeId = 0 Then
            If _treeControl1.Nodes.Count > 0 Then
                _treeControl1.Nodes(0).Select()
            End If
        ElseIf employeeTreeId > 0 Then

            For i = 0 To _treeControl1.Nodes.Count - 1
                currentNode = _treeControl1.Nodes(i)
                empNodeInfo1 = CType(currentNode.Tag, EmpNodeInfo)
                If empNodeInfo1.EmployeeTreeId = employeeTreeId Then
                    currentNode.Select()
                    Exit Sub
                End If
                If FindTreeNode(employeeTreeId, currentNode) Then
                    Exit Sub
                End If
            Next
        End If
    End Sub

    'This is a recursive function which finds and selects the node in the treeview
    Private Function FindTreeNode(ByVal employeeTreeId As Integer, ByVal parentNode As Node) As Boolean
        Dim empNodeInfo1 As EmpNodeInfo
        Dim currentNode As Node
        Dim i As Integer

        ' Searches depth first in child order. The first match is selected, and its True
        ' result stops all further searching back up the recursion.
        For i = 0 To parentNode.Nodes.Count - 1
            currentNode = parentNode.Nodes(i)
            empNodeInfo1 = CType(currentNode.Tag, EmpNodeInfo)
            If empNodeInfo1.EmployeeTreeId = employeeTreeId Then
                currentNode.Select()
                Return True
            Else
                If FindTreeNode(employeeTreeId, currentNode) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Keeps references to the caller's table and control, so edits made here are seen by the
    ''' caller and the other way round. MainForm must be set separately before the tree is
    ''' built.
    ''' </summary>
    Public Sub New(ByVal empTreeDataTable As DataTable, ByVal treeControl1 As TreeControl)
        _empTreeDataTable = empTreeDataTable
        _treeControl1 = treeControl1
    End Sub
End Class
