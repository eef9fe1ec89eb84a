Option Explicit On 
Imports System.Text.RegularExpressions
Imports System.IO
Imports Crownwood.DotNetMagic.Controls
Imports CT

Partial Public Class PolicyTree

#Region "Declarations"

    'This structure holds the values in PolicyStatus (master) table
    Public Structure PolicyStatus
        Public PolicyTreeID As Integer
        Public PolicyName As String
        Public PolicyMajor As Integer
        Public PolicyMinor As Integer
        Public PolicyBuild As Integer
        Public PolicyRevision As Integer
        Public Sent As Boolean
        Public SentPercentage As Integer
        Public AgreedPercentage As Integer
    End Structure

    'This structure holds the values in PolicyStatus2 (client) table
    Public Structure PolicyStatus2
        Public EmployeeTreeID As Integer
        Public Sent As Boolean
        Public Confirmation As Integer
    End Structure

    ''' <summary>
    ''' Kept in each tree node's Tag. PolicyTreeID keys the PolicyTree row, and NodeType holds an
    ''' EnumNodeType member name as text, which is why the code compares it with [Enum].GetName.
    ''' </summary>
    Public Structure TNodeInfo
        Public PolicyTreeID As Integer
        Public NodeType As String
    End Structure

    ''' <summary>
    ''' Before and After place the cut node among the selected node's siblings. AsChild appends it
    ''' as the last child of the selected node.
    ''' </summary>
    Public Enum PasteWhere
        Before = 0
        After = 1
        AsChild = 2
    End Enum

    ''' <summary>
    ''' Title matches PolicyName on policy nodes only. FullText matches the four PolicyText columns.
    ''' </summary>
    Public Enum SearchScope
        Title = 0
        FullText = 1
    End Enum

#End Region

#Region "Properties"

#End Region

#Region "Public Functions & Subs"

    ''' <summary>
    ''' Only records which node is to be moved; the database changes when PasteTreeNode runs.
    ''' Cutting the Handbook root is refused without a message and keeps any earlier cut.
    ''' </summary>
    Public Sub CutTreeNode()
        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                Dim tNode As TNodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)
                Dim nodeType As String = tNode.NodeType
                'If selected node is root node, return
                If nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                    Exit Sub
                End If
                ' Replaces any earlier cut, so only the latest cut node can be pasted.
                _cutTreeNodeInfo = tNode
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CutTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the cut node in the database in three steps: check that the target is allowed,
    ''' re-parent it if the parent changes, then rewrite NodeOrder at the destination. It does not
    ''' redraw the tree itself.
    ''' </summary>
    Public Sub PasteTreeNode(pasteWhere As PasteWhere)
        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                Dim i As Integer
                Dim m As Integer
                Dim n As Integer
                Dim idx As Integer

                If _cutTreeNodeInfo.PolicyTreeID = 0 Then Exit Sub

                Dim selNodeInfo As TNodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)

                Dim pNodeInfo As TNodeInfo

                ' For Before and After the new parent is the selected node's parent. If the root
                ' is selected, Parent is Nothing, and the resulting exception is shown by the
                ' Catch below.
                If pasteWhere = PasteWhere.AsChild Then
                    pNodeInfo = selNodeInfo
                Else
                    pNodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Parent.Tag, TNodeInfo)
                End If

                'Return if selected node and cut node are the same
                If _cutTreeNodeInfo.PolicyTreeID = selNodeInfo.PolicyTreeID Then
                    Exit Sub
                End If

                'Return if pasting a Policy on the Handbook node
                If pNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) AndAlso _
                   _cutTreeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy) Then
                    MessageBox.Show("Cannot be pasted in this location.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                'Return if selected node is one of the sub nodes of cut node
                If _cutTreeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                    If IsSelNodeOneOfSubNodesOfCutNode(selNodeInfo.PolicyTreeID, _cutTreeNodeInfo.PolicyTreeID) = True Then
                        MessageBox.Show("Cannot be pasted in this location.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If

                Dim pNode As Integer = pNodeInfo.PolicyTreeID

                Dim sqlText As String
                sqlText = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & _cutTreeNodeInfo.PolicyTreeID

                Dim dataTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

                'Get PNodeID
                Dim pNodeId As Integer = CType(dataTable.Rows(0)("PNodeID"), Integer)

                ' The destination's children in display order. rowMaxIndex is the number of slots
                ' to fill. When the parent does not change, this list already contains the cut
                ' node.
                sqlText = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNode & " ORDER BY NodeOrder ASC"
                dataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

                Dim rowMaxIndex As Integer = dataTable.Rows.Count

                If pNode <> pNodeId Then
                    'Update cut node
                    If dataTable.Rows.Count = 0 Then
                        sqlText = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & pNode
                        Dim dataTable1 As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)
                        n = CType(dataTable1.Rows(0)("Depth"), Integer)
                        n = n + 1
                    Else
                        n = CType(dataTable.Rows(0)("Depth"), Integer)
                    End If

                    sqlText = "UPDATE PolicyTree SET Depth = " & n & ", PNodeID = " & pNode & _
                              " WHERE PolicyTreeID = " & _cutTreeNodeInfo.PolicyTreeID
                    _mainForm.PMFile.Database.ExecuteNonQuery(sqlText)
                    UpdateSubNodeDepths(_cutTreeNodeInfo.PolicyTreeID, n)

                    'Update sibling nodes
                    sqlText = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
                    Dim dataTable2 As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)
                    For m = 0 To dataTable2.Rows.Count - 1
                        sqlText = "UPDATE PolicyTree SET NodeOrder = " & (m + 1) & " WHERE PolicyTreeID = " & dataTable2.Rows(m)("PolicyTreeID")
                        _mainForm.PMFile.Database.ExecuteNonQuery(sqlText)
                    Next

                    ' The destination list was read before the move and so lacks the cut node; one
                    ' more slot is added for it.
                    rowMaxIndex = rowMaxIndex + 1

                End If

                ' AsChild puts the node last: the last child's NodeOrder plus one (5 gives 6), or
                ' 1 when there are no children. The method then returns without renumbering
                ' anything else.
                If pasteWhere = PasteWhere.AsChild Then
                    'Update sort order of cut node
                    If dataTable.Rows.Count > 0 Then
                        'dataTable.Rows.Count (which goes from 0 to n-1): (dataTable.Rows.Count - 1) + 1 (keep with 1)
                        sqlText = "UPDATE PolicyTree SET NodeOrder = " & dataTable.Rows(dataTable.Rows.Count - 1)("NodeOrder") + 1 & _
                                  " WHERE PolicyTreeID = " & _cutTreeNodeInfo.PolicyTreeID
                    Else
                        sqlText = "UPDATE PolicyTree SET NodeOrder = " & 1 & _
                                  " WHERE PolicyTreeID = " & _cutTreeNodeInfo.PolicyTreeID
                    End If
                    _mainForm.PMFile.Database.ExecuteNonQuery(sqlText)
                    Exit Sub
                End If

                'Update sort order of cut node
                Dim al As New ArrayList
                Dim inserted As Boolean = False
                Dim atInsertPoint As Boolean = False
                Dim index As Integer = 0

                'As long as current index does not reach maximum index(row count), keep searching PolicyTreeID
                Do
                    i = i + 1
                    If pasteWhere = PasteWhere.Before Then
                        idx = index
                        If idx < dataTable.Rows.Count Then
                            'Pass Old Cut Nodes
                            While dataTable.Rows(idx)("PolicyTreeID") = _cutTreeNodeInfo.PolicyTreeID
                                idx = idx + 1
                                If idx >= dataTable.Rows.Count Then Exit While
                            End While
                            If idx < dataTable.Rows.Count Then
                                If dataTable.Rows(idx)("PolicyTreeID") = selNodeInfo.PolicyTreeID Then
                                    atInsertPoint = True
                                End If
                            End If
                        End If
                    End If
                    ' inserted makes sure the cut node goes in only once, even though the Before
                    ' check can raise the flag again on later passes.
                    If atInsertPoint And Not inserted Then
                        atInsertPoint = False
                        al.Add(_cutTreeNodeInfo.PolicyTreeID)
                        inserted = True
                        Continue Do
                    End If
                    'If current node is the cutNode, pass it
                    Do While (dataTable.Rows(index)("PolicyTreeID") = _cutTreeNodeInfo.PolicyTreeID)
                        index = index + 1
                    Loop
                    al.Add(dataTable.Rows(index)("PolicyTreeID"))

                    If pasteWhere = PasteWhere.After Then
                        If dataTable.Rows(index)("PolicyTreeID") = selNodeInfo.PolicyTreeID Then
                            atInsertPoint = True
                        End If
                    End If

                    index = index + 1

                Loop Until (i >= rowMaxIndex)

                Dim l As Integer
                ' Writes NodeOrder 1..n in list order, so the destination's orders end up
                ' contiguous.
                For l = 0 To al.Count - 1
                    sqlText = "UPDATE PolicyTree SET NodeOrder = " & l + 1 & " WHERE PolicyTreeID = " & al(l)
                    _mainForm.PMFile.Database.ExecuteNonQuery(sqlText)
                Next

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PasteTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------
    'Check whether the selected node is one of Sub Nodes of Cut Node (belongs to the cut node? )
    '---------------------------------------------------------------------------------------------

    Private Function IsSelNodeOneOfSubNodesOfCutNode(selNodeId As Integer, pNode As Integer) As Boolean

        Dim sqlText As String
        sqlText = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNode

        Dim dataTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

        Dim i As Integer
        For i = 0 To dataTable.Rows.Count - 1
            If dataTable.Rows(i)("PolicyTreeID") = selNodeId Then
                Return True
            End If
            If IsSelNodeOneOfSubNodesOfCutNode(selNodeId, CType(dataTable.Rows(i)("PolicyTreeID"), Integer)) = True Then
                Return True
            End If
        Next

        'Selected node is neither a sub node nor the cut node itself
        Return False

    End Function

    'Sets Depth of every sub node below pNode, one level deeper than its parent
    Private Sub UpdateSubNodeDepths(pNode As Integer, depth As Integer)
        Dim dataTable As New DataTable
        Dim dbConn As OleDb.OleDbConnection = _mainForm.PMFile.Database.Connection
        Try
            dbConn.Open()
            Dim dbComm As New OleDb.OleDbCommand("UPDATE PolicyTree SET Depth = ? WHERE PNodeID = ?", dbConn)
            dbComm.Parameters.Add("@Depth", OleDb.OleDbType.Integer).Value = depth + 1
            dbComm.Parameters.Add("@PNodeID", OleDb.OleDbType.Integer).Value = pNode
            dbComm.ExecuteNonQuery()
            dbComm.CommandText = "SELECT PolicyTreeID FROM PolicyTree WHERE PNodeID = ?"
            dbComm.Parameters.RemoveAt(0)
            dataTable.Load(dbComm.ExecuteReader())
        Finally
            dbConn.Close()
        End Try
        For Each row As DataRow In dataTable.Rows
            UpdateSubNodeDepths(CInt(row("PolicyTreeID")), depth + 1)
        Next
    End Sub

    ''' <summary>
    ''' Counts ancestors, starting from level's default of 0. The root gives 0, and a child of a
    ''' child of the root gives 2.
    ''' </summary>
    Public Function GetDepthLevel(node As Node) As Integer
        Dim level As Integer

        ParentNodeExists(node, level)

        Return level
    End Function

    ''' <summary>
    ''' Adds one to the ByRef level for each ancestor, recursing until it reaches a node with no
    ''' Parent.
    ''' </summary>
    Public Sub ParentNodeExists(node As Node, ByRef level As Integer)
        If node.Parent IsNot Nothing Then
            level = level + 1
            ParentNodeExists(node.Parent, level)
        End If
    End Sub

    ''' <summary>
    ''' Sets up the progress bar, works out whether any node under the first tree node was ever
    ''' emailed, and passes that result to TraverseTreeNodesToRemove. The label ends as "Completed!"
    ''' or, on an exception, "Suspended!".
    ''' </summary>
    Public Sub RemoveAllPolicies(removeAllPoliciesForm As RemoveAllPoliciesForm)
        Try
            With removeAllPoliciesForm.ProgressBar1
                .Style = ProgressBarStyle.Continuous
                .Maximum = NodeCount
                .Value = 0
            End With

            ' determine if there is any policies sent
            Dim deletePermanently As Boolean
            ' deletePermanently becomes True only when nothing under the root was ever emailed;
            ' otherwise it stays False.
            If Not Email.AnySubNodeEmailedEverBefore(_mainForm.PMFile.Database, _mainForm.TreeControl1.GetFirstNode()) Then
                deletePermanently = True
            End If

            ' traverse & hide policies from policy tree
            TraverseTreeNodesToRemove(removeAllPoliciesForm, deletePermanently, Nothing)

            removeAllPoliciesForm.Label1.Text = "Completed!"
            removeAllPoliciesForm.Label1.Refresh()

        Catch ex As Exception

            removeAllPoliciesForm.Label1.Text = "Suspended!"
            removeAllPoliciesForm.Label1.Refresh()

            ' catch error
            MessageBox.Show(ex.Message, "Error in RemoveAllPolicies", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the flag only on the PolicyText row of the node held in _curTreeNodeInfo.
    ''' </summary>
    Public Sub ResetBodyTextStyleModified()
        Try
            Dim sqlText As String
            sqlText = "UPDATE PolicyText SET BodyTextStyleModified = False" & _
                      " WHERE PolicyTreeID = " & _curTreeNodeInfo.PolicyTreeID

            _mainForm.PMFile.Database.ExecuteNonQuery(sqlText)

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ResetBodyTextStyleModified", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' An empty or Nothing keyword restores the full tree and calls SelectNode(-1). Otherwise the
    ''' tree is rebuilt from the rows that match, and CurPolicyTreeId is set to 0.
    ''' </summary>
    Public Sub SearchHandbook(searchScope1 As SearchScope, keyword As String)
        Try
            If String.IsNullOrEmpty(keyword) Then
                RefreshPolicyTree()
                SelectNode(-1)
                Exit Sub
            End If

            ' Doubling quotes keeps the keyword inside the SQL literal, so O'Brien becomes
            ' O''Brien. Any % or _ the user types still act as LIKE wildcards.
            Dim safeKeyword As String = keyword.Replace("'", "''")

            Dim dataTable As DataTable
            Dim sqlText As String

            If searchScope1 = SearchScope.Title Then
                ' Substring match on the names of policy nodes that are not deleted. Group names
                ' are never matched.
                sqlText = "SELECT * FROM PolicyTree WHERE NodeType = 'Policy' AND PolicyName LIKE '%" & safeKeyword & "%' AND Deleted = False ORDER BY NodeOrder ASC"
                dataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

                RefreshPolicyTree(dataTable)

                CurPolicyTreeId = 0

            ElseIf searchScope1 = SearchScope.FullText Then
                ' The INNER JOIN means a node without a PolicyText row can never match. A hit in
                ' any one of the four text columns is enough.
                sqlText = "SELECT " & _
                          "PolicyTree.PolicyTreeID AS PolicyTreeID, " & _
                          "PolicyTree.PolicyName AS PolicyName, " & _
                          "PolicyTree.NodeType AS NodeType, " & _
                          "PolicyTree.EvalShow AS EvalShow " & _
                          "FROM PolicyTree " & _
                          "INNER JOIN PolicyText " & _
                          "ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID " & _
                          "WHERE " & _
                          "(PolicyText.Description LIKE '%" & safeKeyword & "%' " & _
                          "OR PolicyText.Purpose LIKE '%" & safeKeyword & "%' " & _
                          "OR PolicyText.Scope LIKE '%" & safeKeyword & "%' " & _
                          "OR PolicyText.Document LIKE '%" & safeKeyword & "%') " & _
                          "AND PolicyTree.Deleted = False " & _
                          "ORDER BY PolicyTree.NodeOrder ASC"

                dataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

                RefreshPolicyTree(dataTable)

                CurPolicyTreeId = 0

            End If
            Exit Sub

        Catch ex As Exception
            'catch error
            MessageBox.Show(ex.Message, "Error in SearchHandbook", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every node in one query, then exports recursively from parent ID 0. The LEFT JOIN
    ''' keeps groups that have no PolicyText row, and NodeOrder ASC fixes the order in which folders
    ''' and files are produced.
    ''' </summary>
    Public Sub TraversePolicyTreeToExtractToRtf(targetDirPath As String, listView1 As ListView, _
                                                Optional isUpdateResourceFolder As Boolean = False)
        Try
            Dim sqlText As String

            sqlText = "SELECT PolicyTree.PolicyTreeID AS PolicyTreeID, " & _
                      "PolicyTree.PolicyName AS PolicyName, " & _
                      "PolicyTree.PNodeID AS PNodeID, " & _
                      "PolicyTree.NodeType AS NodeType, " & _
                      "PolicyTree.Deleted AS Deleted, " & _
                      "PolicyText.Description AS Description, " & _
                      "PolicyText.Purpose AS Purpose, " & _
                      "PolicyText.Scope AS Scope, " & _
                      "PolicyText.Document AS Document " & _
                      "FROM PolicyTree " & _
                      "LEFT JOIN PolicyText " & _
                      "ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID " & _
                      "ORDER BY NodeOrder ASC"

            Dim dataTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlText)

            ' Reset for each export. Total counts policies that are not deleted and were
            ' attempted; completed counts those whose file saved.
            _noOfTotalPolicies = 0
            _noOfCompletedPolicies = 0

            ExtractPolicies(listView1, dataTable, 0, targetDirPath, isUpdateResourceFolder)

        Catch ex As Exception
            'catch error
            MessageBox.Show(ex.Message, "Error in RefreshPolicyListView", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Each call scans the whole table for rows whose PNodeID equals pNodeID, then recurses into
    ''' each match. Groups become folders named PolicyName, and policies become PolicyName.rtf
    ''' inside their parent's folder. An exception stops only the remaining siblings at that level;
    ''' the caller's loop goes on.
    ''' </summary>
    Private Sub ExtractPolicies(listView1 As ListView, _
                                dataTable1 As DataTable, _
                                pNodeID As Integer, _
                                dirPath As String, _
                                Optional isUpdateResourceFolder As Boolean = False)

        Try
            For i = 0 To dataTable1.Rows.Count - 1
                Dim dataRow As DataRow = dataTable1.Rows(i)
                If CInt(dataRow("PNodeID")) = pNodeID Then
                    Dim path1 As String

                    ' isUpdateResourceFolder affects only the top level. Its groups use dirPath
                    ' itself instead of a subfolder, and the recursion always passes False.
                    If isUpdateResourceFolder Then
                        path1 = dirPath
                    Else
                        path1 = Path.Combine(dirPath, SafeFileName(dataRow("PolicyName").ToString))
                    End If

                    If String.Compare(CType(dataRow("NodeType"), String), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then

                        If Not dataRow("Deleted") Then

                            _noOfTotalPolicies = _noOfTotalPolicies + 1

                            ' The export runs on the UI thread, so Refresh is needed for the row's
                            ' status to repaint before the slow work starts.
                            Dim lvi1 As ListViewItem = listView1.Items.Add(dataRow("PolicyName").ToString)
                            lvi1.SubItems.Add("In progress")
                            lvi1.EnsureVisible()
                            listView1.Refresh()

                            Dim rowPtr1 As Integer
                            Dim colPtr1 As Integer

                            Dim lastRow As Integer
                            Dim lastCol As Integer

                            Dim sValue As String
                            Dim lineRange() As Integer

                            ' TempTern is reused for every policy, so it is emptied first and each
                            ' RTF starts blank.
                            _mainForm.TempTern.Data = String.Empty

                            'PM version 4.3, January 6, 2008
                            _mainForm.TernWin.SetMarginsOfAllSections(_mainForm.TempTern)

                            ' Remembers where the heading starts so the heading paragraph can be
                            ' selected and styled after the text is inserted.
                            _mainForm.TempTern.GetTerCursorPos(rowPtr1, colPtr1)

                            _mainForm.TempTern.InsertTerText("Title", True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            _mainForm.TempTern.InsertTerText(dataRow("PolicyName").ToString, True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)

                            ' Returns to the heading, selects its paragraph, applies both
                            ' character styles, deselects, and moves the cursor to the end (-1) so
                            ' the next insertion appends. The Policy, Purpose, Scope and Procedure
                            ' sections repeat this pattern after inserting their RTF bodies.
                            _mainForm.TempTern.SetTerCursorPos(rowPtr1, colPtr1, True)
                            _mainForm.TempTern.TerSelectParaText(True)
                            _mainForm.TempTern.SetTerCharStyle(2, True, True)
                            'TICK 556: Title font color = Grey
                            _mainForm.TempTern.SetTerCharStyle(&H100, True, True) 'Set font color to Grey

                            _mainForm.TempTern.DeselectTerText(True)
                            _mainForm.TempTern.SetTerCursorPos(-1, 0, True)
                            _mainForm.TempTern.GetTerCursorPos(rowPtr1, colPtr1)

                            _mainForm.TempTern.InsertTerText("Policy", True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)

                            ' The Description column holds RTF and goes in under the heading
                            ' "Policy"; later the Document column goes in under "Procedure".
                            _mainForm.TempTern.InsertRtfBuf(dataRow("Description").ToString, -1, -1, True)

                            ' A line break is added only when the last line holds more than one
                            ' character, so the next heading starts on its own paragraph without
                            ' adding an extra blank line.
                            _mainForm.TempTern.GetTerCursorPos(lastRow, lastCol)
                            _mainForm.TempTern.TerGetLine(lastRow, sValue, lineRange)
                            If sValue.Length > 1 Then
                                _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            End If

                            _mainForm.TempTern.SetTerCursorPos(rowPtr1, colPtr1, True)
                            _mainForm.TempTern.TerSelectParaText(True)
                            _mainForm.TempTern.SetTerCharStyle(2, True, True)
                            'TICK 556: Title font color = Grey
                            _mainForm.TempTern.SetTerCharStyle(&H100, True, True) 'Set font color to Grey
                            _mainForm.TempTern.DeselectTerText(True)
                            _mainForm.TempTern.SetTerCursorPos(-1, 0, True)

                            _mainForm.TempTern.GetTerCursorPos(rowPtr1, colPtr1)

                            _mainForm.TempTern.InsertTerText("Purpose", True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)

                            _mainForm.TempTern.InsertRtfBuf(dataRow("Purpose").ToString, -1, -1, True)

                            _mainForm.TempTern.GetTerCursorPos(lastRow, lastCol)
                            _mainForm.TempTern.TerGetLine(lastRow, sValue, lineRange)
                            If sValue.Length > 1 Then
                                _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            End If

                            _mainForm.TempTern.SetTerCursorPos(rowPtr1, colPtr1, True)
                            _mainForm.TempTern.TerSelectParaText(True)
                            _mainForm.TempTern.SetTerCharStyle(2, True, True)
                            'TICK 556: Title font color = Grey
                            _mainForm.TempTern.SetTerCharStyle(&H100, True, True) 'Set font color to Grey
                            _mainForm.TempTern.DeselectTerText(True)
                            _mainForm.TempTern.SetTerCursorPos(-1, 0, True)

                            _mainForm.TempTern.GetTerCursorPos(rowPtr1, colPtr1)

                            _mainForm.TempTern.InsertTerText("Scope", True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)

                            _mainForm.TempTern.InsertRtfBuf(dataRow("Scope").ToString, -1, -1, True)

                            _mainForm.TempTern.GetTerCursorPos(lastRow, lastCol)
                            _mainForm.TempTern.TerGetLine(lastRow, sValue, lineRange)
                            If sValue.Length > 1 Then
                                _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            End If

                            _mainForm.TempTern.SetTerCursorPos(rowPtr1, colPtr1, True)
                            _mainForm.TempTern.TerSelectParaText(True)
                            _mainForm.TempTern.SetTerCharStyle(2, True, True)
                            'TICK 556: Title font color = Grey
                            _mainForm.TempTern.SetTerCharStyle(&H100, True, True) 'Set font color to Grey
                            _mainForm.TempTern.DeselectTerText(True)
                            _mainForm.TempTern.SetTerCursorPos(-1, 0, True)

                            _mainForm.TempTern.GetTerCursorPos(rowPtr1, colPtr1)

                            _mainForm.TempTern.InsertTerText("Procedure", True)
                            _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)

                            _mainForm.TempTern.InsertRtfBuf(dataRow("Document").ToString, -1, -1, True)

                            _mainForm.TempTern.GetTerCursorPos(lastRow, lastCol)
                            _mainForm.TempTern.TerGetLine(lastRow, sValue, lineRange)
                            If sValue.Length > 1 Then
                                _mainForm.TempTern.InsertTerText(vbCrLf & vbNullChar, True)
                            End If

                            _mainForm.TempTern.SetTerCursorPos(rowPtr1, colPtr1, True)
                            _mainForm.TempTern.TerSelectParaText(True)
                            _mainForm.TempTern.SetTerCharStyle(2, True, True)
                            'TICK 556: Title font color = Grey
                            _mainForm.TempTern.SetTerCharStyle(&H100, True, True) 'Set font color to Grey
                            _mainForm.TempTern.DeselectTerText(True)
                            _mainForm.TempTern.SetTerCursorPos(-1, 0, True)

                            _mainForm.TempTern.TerSetOutputFormat(2)

                            ' Saves in dirPath, not path1, so a policy's file sits in its parent
                            ' group's folder. The list row shows whether the save succeeded.
                            If _mainForm.TempTern.SaveTerFile(Path.Combine(dirPath, (SafeFileName(dataRow("PolicyName").ToString) & ".rtf"))) Then
                                lvi1.SubItems(1).Text = "Completed"
                                _noOfCompletedPolicies = _noOfCompletedPolicies + 1
                            Else
                                lvi1.SubItems(1).Text = "Failed"
                            End If

                            listView1.Refresh()

                        End If
                    Else
                        ' Any node that is not a policy becomes a folder; a folder that already
                        ' exists is reused.
                        If Not Directory.Exists(path1) Then Directory.CreateDirectory(path1)
                    End If

                    ' Recurses for every matched row, deleted policies included, with path1 as the
                    ' base path for that node's children.
                    ExtractPolicies(listView1, dataTable1, CInt(dataRow("PolicyTreeID")), path1, False)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractPolicies", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    'Replaces characters that are not allowed in file or folder names
    Private Function SafeFileName(name As String) As String
        For Each c As Char In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function

#End Region

End Class
