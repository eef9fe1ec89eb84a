Imports Policies_Manual_DotNET.PM
Imports SubSystems.TE
Imports System.Collections
Imports System.ComponentModel
Imports Policies_Manual_DotNET.Module1
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls

Partial Public Class PolicyTree

#Region " Member Variables "

	''' <summary>
	''' Builds the policy tree shown in the main form's tree control, in other tree controls and
	''' in the status grids, all from the PolicyTree table. The table is read ordered by
	''' NodeOrder and walked recursively from parent id 0, so each row is placed under the row
	''' whose PolicyTreeID equals its PNodeID. The main form must be set first, because every
	''' query goes through its database and setting it also reads the version-control mode. The
	''' tree builders skip deleted rows and tag each node with a TNodeInfo holding its id and
	''' type, which SelectNode and FindTreeNode search depth-first. The grid builders add one
	''' row per policy, deleted ones included, showing version, employee groups, dates and sent
	''' and agreed percentages, with an optional column per employee.
	''' </summary>
	Private _mainForm As MainForm
	''' <summary>
	''' Holds the rows loaded by the parameterless RefreshPolicyTree; the one-argument
	''' AddChildNodes walks this field instead of a parameter, so it must be loaded before that
	''' recursion starts.
	''' </summary>
	Private _dtTable As DataTable

	Private _policyDataRow As DataRow

	Private _curTreeNodeInfo As TNodeInfo
	Private _curTreeNode As Node
	Private _curPolicyVersion As PolicyVersion

	Private WithEvents _tern1 As Tern
	Private WithEvents _mergeTern As Tern

	''' <summary>
	''' Reset to zero by the parameterless refresh and raised once per non-deleted row it adds,
	''' so the other overloads never change it.
	''' </summary>
	Private _nodeCount As Integer
	Private _progressBarForm As ProgressBarForm

	Private _handBook As Handbook
	Private _detailsLoc As Handbook.DetailsLoc
	Private _includeFields As Handbook.PolicyFields

	Private _cutTreeNodeInfo As TNodeInfo

	Private _tocBeginLine As Integer
	Private _tocBeginCol As Integer
	Private _selectedPageStyleId As Integer
	Private _jointDt, _jointTags As DataTable
	Private _whatToCompileArr As ArrayList

	Private _policyBodyTextStyleModified As Boolean


#End Region

	Public ReadOnly Property JointTags() As DataTable
		Get
			Return _jointTags
		End Get
	End Property

	''' <summary>
	''' Replaced with a new collection by RefreshPolicyDataGridView before its rows are built,
	''' and passed to Email.GetAgreedPercentage for every policy; it is Nothing until that
	''' method runs.
	''' </summary>
	Private _policyTreeCol As Collection

	Private _noOfTotalPolicies As Integer
	Private _noOfCompletedPolicies As Integer
	Public ReadOnly Property NoOfTotalPolicies() As Integer
		Get
			Return _noOfTotalPolicies
		End Get
	End Property

	Public ReadOnly Property NoOfCompletedPolicies() As Integer
		Get
			Return _noOfCompletedPolicies
		End Get
	End Property

	Public ReadOnly Property PolicyTreeCol() As Collection
		Get
			Return _policyTreeCol
		End Get
	End Property

	Public WriteOnly Property PolicyBodyTextStyleModified() As Boolean
		Set(ByVal value As Boolean)
			_policyBodyTextStyleModified = value
		End Set
	End Property

	Public ReadOnly Property JointDt() As DataTable
		Get
			Return _jointDt
		End Get
	End Property

	Public Property WhatToCompileArr() As ArrayList
		Get
			Return _whatToCompileArr
		End Get
		Set(ByVal Value As ArrayList)
			_whatToCompileArr = Value
		End Set
	End Property

	Public ReadOnly Property TocBeginLine() As Integer
		Get
			Return _tocBeginLine
		End Get
	End Property

	Public ReadOnly Property TocBeginCol() As Integer
		Get
			Return _tocBeginCol
		End Get
	End Property

	Public ReadOnly Property CutTreeNodeId() As Integer
		Get
			Return _cutTreeNodeInfo.PolicyTreeID
		End Get
	End Property

	Public WriteOnly Property DetailsLoc() As Handbook.DetailsLoc
		Set(ByVal Value As Handbook.DetailsLoc)
			_detailsLoc = Value
		End Set
	End Property

	Public WriteOnly Property IncludeFields() As Handbook.PolicyFields
		Set(ByVal Value As Handbook.PolicyFields)
			_includeFields = Value
		End Set
	End Property

	Public Property HandBook() As Handbook
		Get
			Return _handBook
		End Get
		Set(ByVal Value As Handbook)
			_handBook = Value
		End Set
	End Property

	Public WriteOnly Property ProgressBarForm() As ProgressBarForm
		Set(ByVal Value As ProgressBarForm)
			_progressBarForm = Value
		End Set
	End Property

	Public ReadOnly Property NodeCount() As Integer
		Get
			Return _nodeCount
		End Get
	End Property

	''' <summary>
	''' TNodeInfo is a value type, since fields are assigned on variables declared without New,
	''' so this setter changes only the class's own copy and never a node's Tag.
	''' </summary>
	Public Property CurPolicyTreeId() As Integer
		Get
			Return _curTreeNodeInfo.PolicyTreeID
		End Get
		Set(ByVal Value As Integer)
			_curTreeNodeInfo.PolicyTreeID = Value
		End Set
	End Property

	Public ReadOnly Property CurTreeNodeInfo() As TNodeInfo
		Get
			Return _curTreeNodeInfo
		End Get
	End Property

	Public WriteOnly Property MainForm() As MainForm
		Set(ByVal Value As MainForm)
			' Setting the form also reads PolicyVersionControlMode; only the first row's
			' ModeOn sets the shared PolicyVersion.ModeOn, and an empty table leaves the flag
			' as it was.
			_mainForm = Value

			'Protection Scheme Table
			Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyVersionControlMode")

			If dt.Rows.Count > 0 Then
				If dt.Rows(0)("ModeOn") Then
					PolicyVersion.ModeOn = True
				Else
					PolicyVersion.ModeOn = False
				End If
			End If

		End Set
	End Property

	''' <summary>
	''' Clears the main tree, resets the node count, rebuilds from the stored table and expands
	''' everything; an exception shows a message box and can leave the tree partly built.
	''' </summary>
	Public Sub RefreshPolicyTree()

		Try

			Dim strSQL As String = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"

			'get the Policy Tree table
			_dtTable = _mainForm.PMFile.Database.ExecuteReader(strSQL)

			'remove current nodes 
			_mainForm.TreeControl1.Nodes.Clear()
			_nodeCount = 0

			' Zero is the root parent id: rows whose PNodeID is 0 become top-level nodes, and
			' each added node then recurses on its own PolicyTreeID.
			AddChildNodes(0)

			_mainForm.TreeControl1.GroupAutoCollapse = False
			_mainForm.TreeControl1.ExpandAll()

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error in RefreshPolicyTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

	End Sub

	''' <summary>
	''' Adds every row of the given table as a top-level node with the policy image, in row
	''' order; PNodeID and Deleted are not read, so no hierarchy is built and deleted rows
	''' appear too.
	''' </summary>
	Public Sub RefreshPolicyTree(ByVal dataTable1 As DataTable)

		Try
			'remove current nodes 
			_mainForm.TreeControl1.Nodes.Clear()

			Dim dr As DataRow
			Dim nodeNew As Node
			Dim nodeInfo As TNodeInfo

			Dim i As Integer
			For i = 0 To dataTable1.Rows.Count - 1

				dr = dataTable1.Rows(i)

				nodeNew = New Node(dr("PolicyName"))
				nodeInfo.PolicyTreeID = dr("PolicyTreeID")
				nodeInfo.NodeType = dr("NodeType")

				' Assigning the structure to Tag stores a copy, so reusing nodeInfo on the
				' next row does not alter earlier nodes.
				nodeNew.Tag = nodeInfo

				nodeNew.Image = _mainForm.ImagList1.Images(6)

				_mainForm.TreeControl1.Nodes.Add(nodeNew)

				'If this is a demo version then the non proposed and non merged 
				'policies will be greyed out and made unselectable 
				If IsDemoVersion Then
					' In the demo build, rows with EvalShow false stay visible but in italics
					' and cannot be selected.
					If Not dr("EvalShow") Then
						nodeNew.NodeFont = New Font(nodeNew.NodeFont, FontStyle.Italic)
						nodeNew.Selectable = False
					End If
				End If
			Next

			_mainForm.TreeControl1.GroupAutoCollapse = False
			_mainForm.TreeControl1.ExpandAll()

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error in RefreshPolicyTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

	End Sub

	''' <summary>
	''' Builds into a caller's tree control from a fresh query; _dtTable and _nodeCount are left
	''' untouched, and only top-level nodes get expanded, not the whole tree.
	''' </summary>
	Public Sub RefreshPolicyTree(ByVal treeControl1 As TreeControl)

		Try
			Dim strSQL As String = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"

			'get the Policy Tree table
			Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(strSQL)

			''remove current nodes 
			treeControl1.Nodes.Clear()

			AddChildNodes(treeControl1, dt, 0)

			treeControl1.GroupAutoCollapse = False

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error in RefreshPolicyTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

	End Sub

	Public Sub RefreshPolicyDataGridView(ByVal dataGridView1 As DataGridView, ByVal progressBar1 As ProgressBar)

		Try
			Dim strSQL As String = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"

			'get the Policy Tree table
			Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(strSQL)

			' The grid walk steps the bar once per row it reaches, handbooks and groups
			' included, so the row count is the maximum.
			progressBar1.Maximum = dt.Rows.Count
			progressBar1.Value = 0

			' A fresh collection per refresh keeps the agreed-percentage calls from seeing
			' entries left by an earlier load.
			_policyTreeCol = New Collection
			dataGridView1.Rows.Clear()

			AddChildNodes(dataGridView1, dt, 0, progressBar1)

			dataGridView1.ClearSelection()

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error in RefreshPolicyTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

	End Sub

	''' <summary>
	''' Underlines and centres the headers, blanks the first three, drops every employee column
	''' after them and re-adds one read-only column per employee before rebuilding the rows.
	''' </summary>
	Public Sub RefreshPolicyDataGridViewWithEmployees(ByVal dataGridView1 As DataGridView, ByVal progressBar1 As ProgressBar)

		Try

			Dim colStyle As New DataGridViewCellStyle

			Dim font As New System.Drawing.Font(dataGridView1.ColumnHeadersDefaultCellStyle.Font, FontStyle.Underline)
			colStyle.Font = font

			colStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			colStyle.BackColor = dataGridView1.ColumnHeadersDefaultCellStyle.BackColor
			dataGridView1.ColumnHeadersDefaultCellStyle = colStyle

			dataGridView1.Columns(0).HeaderText = String.Empty
			dataGridView1.Columns(1).HeaderText = String.Empty
			dataGridView1.Columns(2).HeaderText = String.Empty

			'remove current employee nodes
			Dim i As Integer = dataGridView1.Columns.Count
			i -= 3
			' Removing at index 3 repeatedly works because each removal shifts the next column
			' down; for example 10 columns give 7 removals, leaving columns 0 to 2.
			For j As Integer = 0 To i - 1
				dataGridView1.Columns.RemoveAt(3)
			Next

			Dim dt1 As DataTable = EmployeeTree.GetEmployeeTreeDataTable()

			Dim tree1Rows() As DataRow


			Dim al1 As New ArrayList
			' The employee tree's root is the row with PNodeID 0; without one the method
			' returns with the employee columns already removed and the rows unchanged.
			tree1Rows = dt1.Select("PNodeID = 0")

			If tree1Rows.GetLength(0) = 0 Then Exit Sub

			al1.Add(tree1Rows(0)("EmployeeTreeID"))

			' Only the first root row is used, so the columns cover the employees found under
			' that single root group.
			Dim al2 As ArrayList = EmployeeTree.GetAllEmployeesUnderGroupIds(al1, True)

			Dim strSQL As String = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"

			'get the Policy Tree table
			Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(strSQL)

			' The bar covers both phases: one step per employee id, then one per tree row
			' reached; for example 4 employees and 20 tree rows give a maximum of 24.
			progressBar1.Maximum = al2.Count + dt.Rows.Count
			progressBar1.Value = 0

			For j As Integer = 0 To al2.Count - 1

				progressBar1.Value += 1

				Dim employeeTreeId As Integer = CType(al2.Item(j), Integer)
				' An id with no row in the employee table still takes a progress step but gets
				' no column.
				tree1Rows = dt1.Select("EmployeeTreeID = " & employeeTreeId)

				If tree1Rows.GetLength(0) > 0 Then
					Dim dr As DataRow

					dr = tree1Rows(0)

					'add new / changed nodes 
					Dim column As New DataGridViewTextBoxColumn
					column.ReadOnly = True
					column.SortMode = DataGridViewColumnSortMode.NotSortable

					' Deleted employees keep their column, but the header is struck out.
					If CType(dr("Deleted"), Boolean) Then
						column.HeaderCell.Style.Font = New Font(dataGridView1.ColumnHeadersDefaultCellStyle.Font, FontStyle.Strikeout)
					End If
					column.HeaderText = dr("LastName").ToString & ", " & dr("FirstName").ToString
					' The column Tag holds the EmployeeTreeID, so each column can be matched
					' back to its employee.
					column.Tag = dr("EmployeeTreeID")
					colStyle = New DataGridViewCellStyle
					colStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					column.DefaultCellStyle = colStyle
					dataGridView1.Columns.Add(column)

				End If

			Next

			' Rows are cleared only after the columns are rebuilt, so the new rows get a cell
			' for every employee column.
			dataGridView1.Rows.Clear()

			'add new / changed nodes 
			AddChildNodesWithEmployees(dataGridView1, dt, 0, progressBar1, Nothing)

			dataGridView1.ClearSelection()

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error in RefreshPolicyDataGridViewWithEmployees", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try

	End Sub

	''' <summary>
	''' A negative id selects the first top-level node if there is one; otherwise each top-level
	''' node is compared and then searched depth-first, and the first match is selected; with no
	''' match the selection stays as it was.
	''' </summary>
	Public Sub SelectNode(ByVal policyTreeId As Integer)

		Dim nodeInfoObject As PolicyTree.TNodeInfo
		Dim tagObject As Object

		Dim node As Node
		Dim iLoopCounter As Integer


		If policyTreeId < 0 Then
			If _mainForm.TreeControl1.Nodes.Count > 0 Then
				_mainForm.TreeControl1.Nodes(0).Select()
			End If
		Else

			For iLoopCounter = 0 To _mainForm.TreeControl1.Nodes.Count - 1
				'set CurNode to the selected node, 
				'and set all the associated node information
				node = _mainForm.TreeControl1.Nodes(iLoopCounter)
				tagObject = node.Tag
				nodeInfoObject = CType(tagObject, TNodeInfo)

				If nodeInfoObject.PolicyTreeID = policyTreeId Then
					node.Select()
					Exit For
				Else
					If FindTreeNode(policyTreeId, node) Then
						Exit For
					End If
				End If

			Next

		End If

	End Sub

	''' <summary>
	''' Pre-order search: each child is compared before its own subtree and then its next
	''' sibling; parentNode itself is never compared, so callers check it first, as SelectNode
	''' does.
	''' </summary>
	Public Function FindTreeNode(ByVal policyTreeId As Integer, ByVal parentNode As Node) As Boolean

		Dim node As Node
		Dim iLoopCounter As Integer
		Dim nodeInfoObject As PolicyTree.TNodeInfo
		Dim tagObject As Object

		For iLoopCounter = 0 To parentNode.Nodes.Count - 1
			'set CurNode to the selected node, 
			'and set all the associated node information
			node = parentNode.Nodes(iLoopCounter)
			tagObject = node.Tag
			nodeInfoObject = CType(tagObject, TNodeInfo)
			If nodeInfoObject.PolicyTreeID = policyTreeId Then
				node.Select()
				Return True
			Else
				If FindTreeNode(policyTreeId, node) Then
					Return True
				End If

			End If

		Next

		Return False

	End Function

	''' <summary>
	''' Same search order as FindTreeNode, but it returns the matching node without selecting
	''' it, or Nothing when the id is absent.
	''' </summary>
	Private Function FindTreeNode2(ByVal policyTreeId As Integer, ByVal parentNode As Node) As Node

		Dim node As Node
		Dim iLoopCounter As Integer
		Dim nodeInfoObject As PolicyTree.TNodeInfo
		Dim tagObject As Object

		For iLoopCounter = 0 To parentNode.Nodes.Count - 1
			'set CurNode to the selected node, 
			'and set all the associated node information
			node = parentNode.Nodes(iLoopCounter)
			tagObject = node.Tag
			nodeInfoObject = CType(tagObject, TNodeInfo)
			If nodeInfoObject.PolicyTreeID = policyTreeId Then
				Return node
			Else
				' Overwriting node with the recursion result does not disturb the loop, which
				' reads the next child afresh from parentNode.Nodes.
				node = FindTreeNode2(policyTreeId, node)
				If node IsNot Nothing Then
					Return node
				End If
			End If

		Next
		Return Nothing

	End Function

	''' <summary>
	''' Scans the whole _dtTable at every level for children of pNodeID, so siblings keep
	''' NodeOrder; a deleted row is skipped with its whole subtree, because recursion runs only
	''' under added nodes.
	''' </summary>
	Private Sub AddChildNodes(ByVal pNodeID As Integer, Optional ByVal parentNode As Node = Nothing)

		Dim nodeNew As Node = Nothing
		Dim dr As DataRow
		Dim i As Integer

		Dim nodeInfo As TNodeInfo

		For i = 0 To _dtTable.Rows.Count - 1

			dr = _dtTable.Rows(i)

			If CInt(dr("PNodeID")) = pNodeID AndAlso Not dr("Deleted") Then
				nodeNew = New Node(dr("PolicyName"))

				nodeInfo.PolicyTreeID = dr("PolicyTreeID")
				nodeInfo.NodeType = dr("NodeType")

				nodeNew.Tag = nodeInfo

				' Types are matched case-insensitively against the EnumNodeType names; a type
				' matching none gets no image.
				If nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(12)
				ElseIf nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(1)
				ElseIf nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(6)
				End If

				If parentNode Is Nothing Then
					_mainForm.TreeControl1.Nodes.Add(nodeNew)
				Else
					parentNode.Nodes.Add(nodeNew)
				End If

				'If this is a demo version then the non proposed and non merged 
				'policies will be greyed out and made unselectable 
				If IsDemoVersion Then
					If Not dr("EvalShow") Then
						nodeNew.NodeFont = New Font(nodeNew.NodeFont, FontStyle.Italic)
						nodeNew.Selectable = False
					End If
				End If

				_nodeCount += 1

				' The rows must not link in a cycle back to an ancestor, or this recursion
				' never ends.
				AddChildNodes(dr("PolicyTreeID"), nodeNew)

			End If

		Next

	End Sub

	''' <summary>
	''' Same walk as the first overload but into the given control and table, with no node count
	''' and no demo styling; only top-level nodes are expanded.
	''' </summary>
	Private Sub AddChildNodes(ByVal treeControl1 As TreeControl, ByVal dt As DataTable, ByVal pNodeID As Integer, Optional ByVal parentNode As Node = Nothing)

		Dim nodeNew As Node = Nothing
		Dim dr As DataRow
		Dim i As Integer

		Dim nodeInfo As TNodeInfo

		For i = 0 To dt.Rows.Count - 1

			dr = dt.Rows(i)

			If CInt(dr("PNodeID")) = pNodeID AndAlso Not dr("Deleted") Then

				nodeNew = New Node(dr("PolicyName"))

				nodeInfo.PolicyTreeID = dr("PolicyTreeID")
				nodeInfo.NodeType = dr("NodeType")

				nodeNew.Tag = nodeInfo
				If nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(12)
				ElseIf nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(1)
				ElseIf nodeInfo.NodeType.ToUpper = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy).ToUpper Then
					nodeNew.Image = _mainForm.ImagList1.Images(6)
				End If


				If parentNode Is Nothing Then
					treeControl1.Nodes.Add(nodeNew)
					nodeNew.Expand()
				Else
					parentNode.Nodes.Add(nodeNew)
				End If

				AddChildNodes(treeControl1, dt, dr("PolicyTreeID"), nodeNew)

			End If

		Next

	End Sub

	''' <summary>
	''' Visits every row under pNodeID whatever its Deleted flag, stepping the bar per row; only
	''' Policy rows get a grid row, but recursion runs under every row, so policies inside
	''' groups and handbooks are reached.
	''' </summary>
	Private Sub AddChildNodes(ByVal dataGridView1 As DataGridView, ByVal dt As DataTable, ByVal pNodeID As Integer, ByVal progressBar1 As ProgressBar)

		Dim dr As DataRow
		Dim i As Integer

		Dim color As System.Drawing.Color

		For i = 0 To dt.Rows.Count - 1

			dr = dt.Rows(i)

			color = Drawing.Color.Green

			If CInt(dr("PNodeID")) = pNodeID Then
				'increment the progress-bar
				progressBar1.Value += 1

				' A case-insensitive compare, so a NodeType of any case matching the Policy
				' name counts.
				If String.Compare(CType(dr("NodeType"), String), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then

					Dim rowIndex As Integer = dataGridView1.Rows.Add

					' PolicyStatus is filled field by field and stored as the row's Tag at the
					' end, giving later handlers its id, name, version and percentages.
					Dim policyStatus As PolicyStatus
					policyStatus.PolicyTreeID = CType(dr("PolicyTreeID"), Integer)

					dataGridView1.Rows(rowIndex).Cells(1).Value = dr("PolicyName")

					'make deleted policies strikeout, and grey
					If dr("Deleted") Then
						dataGridView1.Rows(rowIndex).Cells(0).ReadOnly = True
						Dim style As New DataGridViewCellStyle
						Dim font As New Font(dataGridView1.DefaultCellStyle.Font, FontStyle.Strikeout)
						style.Font = font
						dataGridView1.Rows(rowIndex).Cells(1).Style = style
					End If

					policyStatus.PolicyName = dr("PolicyName")

					Dim pv As New PolicyVersion
					pv.UpdateVersionFields(dr)

					' The version is shown as Major.Minor.Build.Revision, for example 2.1.0.3.
					dataGridView1.Rows(rowIndex).Cells(2).Value = pv.PolicyMajor.ToString & "." & _
																  pv.PolicyMinor.ToString & "." & _
																  pv.PolicyBuild.ToString & "." & _
																  pv.PolicyRevision.ToString

					policyStatus.PolicyMajor = pv.PolicyMajor
					policyStatus.PolicyMinor = pv.PolicyMinor
					policyStatus.PolicyBuild = pv.PolicyBuild
					policyStatus.PolicyRevision = pv.PolicyRevision

					Dim al1 As ArrayList = EmployeeTree.GetEmployeeGroupNames(EmployeeTree.GetEmployeeGroupIds(_mainForm.PMFile.Database, dr("PolicyTreeID")))

					Dim strGroupNames As String = String.Empty
					' Names are joined with "/" and no leading separator, for example
					' Managers/Drivers; an empty list leaves the cell empty.
					For x As Integer = 0 To al1.Count - 1
						If x = 0 Then
							strGroupNames &= al1.Item(x)
						Else
							strGroupNames = strGroupNames & "/" & al1.Item(x)
						End If
					Next

					dataGridView1.Rows(rowIndex).Cells(3).Value = strGroupNames

					Dim modifiedDate As New Date

					' The date cell stays empty when ModifiedDate is null or an empty value.
					If Not IsDBNull(dr("ModifiedDate")) AndAlso Not String.IsNullOrEmpty(dr("ModifiedDate")) Then

						modifiedDate = dr("ModifiedDate")
						dataGridView1.Rows(rowIndex).Cells(4).Value = modifiedDate.ToString

					End If

					' These defaults remain when the policy has never been emailed: not sent,
					' and both percentages zero.
					policyStatus.Sent = False
					policyStatus.SentPercentage = 0

					policyStatus.AgreedPercentage = 0

					Dim lastEmailedDate As Date
					Dim hasAcknowledgeDeadlineExpired As Boolean = False
					Dim emailId As Integer

					' The later calls use emailId and hasAcknowledgeDeadlineExpired as they
					' stand after this call, together with the returned date.
					lastEmailedDate = Email.GetLastEmailedDate(_mainForm.PMFile.Database, CType(dr("PolicyTreeID"), Integer), emailId, hasAcknowledgeDeadlineExpired, pv)
					' Comparing a Date with Nothing tests for the default Date value, which is
					' read here as no email having been sent.
					If lastEmailedDate <> Nothing Then

						dataGridView1.Rows(rowIndex).Cells(5).Value = lastEmailedDate.ToString

						' Sent follows whether the acknowledgment deadline has expired, not
						' merely whether an email exists, and it is passed on to the
						' agreed-percentage calculation.
						policyStatus.Sent = hasAcknowledgeDeadlineExpired
						' Both percentages are worked out over every employee under the
						' policy's groups, using the same list.
						Dim al2 As ArrayList = EmployeeTree.GetAllEmployeesUnderGroupIds(EmployeeTree.GetEmployeeGroupIds(_mainForm.PMFile.Database, dr("PolicyTreeID")), False)
						policyStatus.SentPercentage = Email.GetSentPercentage(_mainForm.PMFile.Database, emailId, CType(dr("PolicyTreeID"), Integer), al2)

						policyStatus.AgreedPercentage = Email.GetAgreedPercentage(_mainForm.PMFile.Database, emailId, CType(dr("PolicyTreeID"), Integer), policyStatus.Sent, Me._policyTreeCol, al2)

					End If

					If lastEmailedDate <> Nothing Then
						' The View cell is filled only for policies that have been emailed.
						dataGridView1.Rows(rowIndex).Cells(8).Value = "View"
					End If

					dataGridView1.Rows(rowIndex).Tag = policyStatus

				End If

				' Recursion continues under this row whether or not it got a grid row.
				AddChildNodes(dataGridView1, dt, dr("PolicyTreeID"), progressBar1)

			End If

		Next

	End Sub

End Class
