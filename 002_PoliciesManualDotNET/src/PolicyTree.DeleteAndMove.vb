Imports System.Collections

Partial Public Class PolicyTree

#Region "Print Document"

    ''' <summary>
    ''' Writes a "This document is controlled" heading at the cursor and then a 3- or 4-row,
    ''' 4-column table below it. Columns 0 and 1 hold labels and values for version, created by,
    ''' modified by and tags. Columns 2 and 3 hold created date, modified date, status and approved
    ''' by. It ends by styling the label columns and the value columns separately. The Tern1 calls
    ''' act on the current cursor or selection, so the order of positioning and inserting below has
    ''' to be kept.
    ''' </summary>
    Private Sub PrintDetailFields(ByVal createdByLabel As String, ByVal createdBy As String, ByVal modifiedByLabel As String, ByVal modifiedBy As String, _
                                             ByVal approvedByLabel As String, ByVal approvedBy As String, ByVal createdDateLabel As String, ByVal createdDate As Date, _
                                    ByVal modifiedDateLabel As String, ByVal modifiedDate As Date, ByVal statusLabel As String, ByVal statusString As String, _
                                  ByVal PolicyVersion As String, ByVal tags As String)
        Dim lRow As Integer
        Dim lCol As Integer

        Dim lRow2 As Integer
        Dim lCol2 As Integer
        Dim numRows As Integer

        ' The start of the heading is remembered so that the field paragraph style can be applied
        ' to the heading after its text has been inserted.
        _mainForm.Tern1.GetTerCursorPos(lRow2, lCol2)


        _mainForm.Tern1.InsertTerText("This document is controlled", True)
        _mainForm.Tern1.InsertTerText(vbCrLf & vbNullChar, True)
        _mainForm.Tern1.InsertTerText(vbCrLf & vbNullChar, True)

        ' Returning to the heading's start means the paragraph style lands on the heading line and
        ' not on the blank lines inserted after it.
        _mainForm.Tern1.SetTerCursorPos(lRow2, lCol2, True)
        _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
        _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

        ' Two more paragraph breaks are inserted and the cursor is moved back between them, so the
        ' table is created on its own paragraph with text before and after it.
        _mainForm.Tern1.GetTerCursorPos(lRow, lCol)
        _mainForm.Tern1.InsertTerText(vbCrLf & vbNullChar, True)
        _mainForm.Tern1.InsertTerText(vbCrLf & vbNullChar, True)

        _mainForm.Tern1.SetTerCursorPos(lRow, lCol, True)

        ' Both optional fields share row 3, so one extra row covers either or both. For example,
        ' Tags on and Approvedby off gives 4 rows, and row 3 then has only its left pair filled
        ' while columns 2 and 3 stay empty.
        If _includeFields.Tags = True Or _includeFields.Approvedby = True Then
            numRows = 4
        Else
            numRows = 3
        End If
        ' The table is created at the cursor, which is inside it afterwards, so the TerPosTable
        ' calls that follow address its cells by row and column.
        _mainForm.Tern1.TerCreateTable(numRows, 4, True)

        _mainForm.Tern1.TerSelectTable(0, True)
        _mainForm.Tern1.TerCellBorder2(4, 10, 10, 10, 10, False, True)

        'version
        _mainForm.Tern1.TerPosTable(-1, 0, 0, 0, True)
        ' Each field is written as a label cell followed by the value cell to its right, and each
        ' cell is addressed before its text is inserted.
        _mainForm.Tern1.InsertTerText("Version: ", True)
        _mainForm.Tern1.TerPosTable(-1, 0, 1, 0, True)
        _mainForm.Tern1.InsertTerText(PolicyVersion, True)

        'created by
        _mainForm.Tern1.TerPosTable(-1, 1, 0, 0, True)
        _mainForm.Tern1.InsertTerText(createdByLabel & ": ", True)
        _mainForm.Tern1.TerPosTable(-1, 1, 1, 0, True)
        _mainForm.Tern1.InsertTerText(createdBy, True)

        'modified by
        _mainForm.Tern1.TerPosTable(-1, 2, 0, 0, True)
        _mainForm.Tern1.InsertTerText(modifiedByLabel & ": ", True)
        _mainForm.Tern1.TerPosTable(-1, 2, 1, 0, True)
        _mainForm.Tern1.InsertTerText(modifiedBy, True)

        If _includeFields.Tags = True Then
            'tags
            _mainForm.Tern1.TerPosTable(-1, 3, 0, 0, True)
            _mainForm.Tern1.InsertTerText("Tag: ", True)
            _mainForm.Tern1.TerPosTable(-1, 3, 1, 0, True)
            _mainForm.Tern1.InsertTerText(tags, True)
        End If

        'created date
        _mainForm.Tern1.TerPosTable(-1, 0, 2, 0, True)
        _mainForm.Tern1.InsertTerText(createdDateLabel & ": ", True)
        _mainForm.Tern1.TerPosTable(-1, 0, 3, 0, True)
        ' The dates use Date.ToString, so they come out in the current culture's short date and
        ' long time format.
        _mainForm.Tern1.InsertTerText(createdDate.ToString, True)

        'modified date
        _mainForm.Tern1.TerPosTable(-1, 1, 2, 0, True)
        _mainForm.Tern1.InsertTerText(modifiedDateLabel & ": ", True)
        _mainForm.Tern1.TerPosTable(-1, 1, 3, 0, True)
        _mainForm.Tern1.InsertTerText(modifiedDate.ToString, True)

        'status
        _mainForm.Tern1.TerPosTable(-1, 2, 2, 0, True)
        _mainForm.Tern1.InsertTerText(statusLabel & ":", True)
        _mainForm.Tern1.TerPosTable(-1, 2, 3, 0, True)
        _mainForm.Tern1.InsertTerText(statusString, True)

        If _includeFields.Approvedby = True Then
            'approved by
            _mainForm.Tern1.TerPosTable(-1, 3, 2, 0, True)
            _mainForm.Tern1.InsertTerText(approvedByLabel & ": ", True)
            _mainForm.Tern1.TerPosTable(-1, 3, 3, 0, True)
            _mainForm.Tern1.InsertTerText(approvedBy, True)
        End If

        ' TerSelectCol selects the whole column holding the cursor, so positioning on row 0 is
        ' enough to format every row of that column. Label columns 0 and 2 become bold black 10
        ' point.
        _mainForm.Tern1.TerPosTable(-1, 0, 0, 0, True)
        _mainForm.Tern1.TerSelectCol(True)
        _mainForm.Tern1.SetTerColor(Color.Black, True)
        _mainForm.Tern1.SetTerCharStyle(IDocFormWin.ECharStyle.ecsBold, True, True) 'bold
        _mainForm.Tern1.SetTerPointSize(10, True)

        _mainForm.Tern1.TerPosTable(-1, 0, 2, 0, True)
        _mainForm.Tern1.TerSelectCol(True)
        _mainForm.Tern1.SetTerColor(Color.Black, True)
        _mainForm.Tern1.SetTerCharStyle(IDocFormWin.ECharStyle.ecsBold, True, True) 'bold
        _mainForm.Tern1.SetTerPointSize(10, True)

        ' Value columns 1 and 3 are coloured RGB(31, 73, 125) at 9 point and left unbolded.
        _mainForm.Tern1.TerPosTable(-1, 0, 1, 0, True)
        _mainForm.Tern1.TerSelectCol(True)
        _mainForm.Tern1.SetTerColor(Color.FromArgb(31, 73, 125), True)
        _mainForm.Tern1.SetTerPointSize(9, True)

        _mainForm.Tern1.TerPosTable(-1, 0, 3, 0, True)
        _mainForm.Tern1.TerSelectCol(True)
        _mainForm.Tern1.SetTerColor(Color.FromArgb(31, 73, 125), True)
        _mainForm.Tern1.SetTerPointSize(9, True)

        ' The cursor is moved out of the table so later insertions do not land in its last cell.
        _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
    End Sub
#End Region

    ''' <summary>
    ''' Reloads both cached tables from the open policies file. If the second query throws, _jointDt
    ''' has already been replaced while _jointTags keeps its earlier contents, and the error is only
    ''' shown in a message box.
    ''' </summary>
    Public Sub InitJointDt()
        Try
            Dim sql As String = "SELECT PolicyTree.PolicyTreeID AS PolicyTreeID, PolicyTree.PolicyName AS PolicyName, PolicyTree.PolicyNo AS PolicyNo, PolicyTree.Depth AS Depth, PolicyTree.NodeOrder AS NodeOrder, PolicyTree.PNodeID AS PNodeID, PolicyTree.NodeType AS NodeType, PolicyTree.CreatedDate AS CreatedDate, PolicyTree.ModifiedDate AS ModifiedDate, PolicyTree.CreatedBy AS CreatedBy, PolicyTree.ModifiedBy AS ModifiedBy, PolicyTree.ApprovedBy AS ApprovedBy, PolicyTree.StatusID AS StatusID, PolicyTree.PolicyMajor AS PolicyMajor, PolicyTree.PolicyMinor AS PolicyMinor, PolicyTree.PolicyBuild AS PolicyBuild, PolicyTree.PolicyRevision AS PolicyRevision, PolicyTree.Deleted AS Deleted, PolicyText.Description AS Description, PolicyText.Purpose AS Purpose, PolicyText.Scope AS Scope, PolicyText.Document AS Document FROM PolicyTree LEFT JOIN PolicyText ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID"
            _jointDt = _mainForm.PMFile.Database.ExecuteReader(sql)

            sql = "SELECT PolicyTreeTags.PolicyTreeID AS PolicyTreeID, Tags.TagName AS TagName "
            sql &= "FROM PolicyTreeTags "
            sql &= "INNER JOIN Tags "
            sql &= "ON PolicyTreeTags.TagsID = Tags.TagsID "
            sql &= "ORDER BY TagOrder"
            _jointTags = _mainForm.PMFile.Database.ExecuteReader(sql)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitJointDt", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected heading together with everything beneath it. If any node in the branch
    ''' has ever been emailed, the branch is only flagged Deleted. Otherwise its rows are removed
    ''' outright, the former siblings are renumbered, and dangling link rows are purged.
    ''' </summary>
    Public Sub DeleteTheHeadingTreeNode()
        Dim dt As DataTable
        Dim pNodeId As Integer
        Dim sql As String
        Dim nodeInfo As TNodeInfo
        Dim i As Integer

        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                nodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)

                sql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                ' The parent id is read before any deletion because the row is gone afterwards,
                ' and it is needed to renumber the siblings. An id with no row makes Rows(0)
                ' throw, which the handler below reports.
                pNodeId = CInt(dt.Rows(0)("PNodeID"))

                ' In the soft-delete branch the rows stay in PolicyTree, so sibling NodeOrder
                ' values and link rows still point at existing rows and are left as they are.
                If Email.AnySubNodeEmailedEverBefore(_mainForm.PMFile.Database, _mainForm.TreeControl1.SelectedNode) Then
                    sql = "UPDATE PolicyTree SET Deleted = True WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    DeleteSubNode(nodeInfo.PolicyTreeID, False)
                Else
                    ' Only the heading's PolicyTree row is removed here; DeleteSubNode then
                    ' removes descendants by parent id, which still works because it needs only
                    ' the id and not the row.
                    sql = "DELETE FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    DeleteSubNode(nodeInfo.PolicyTreeID, True)

                    ' The remaining siblings are renumbered 1..n in their current order, so the
                    ' positional lookups in MoveUpTreeNode and MoveDownTreeNode stay valid. For
                    ' example, orders 1, 3 and 4 left after deleting order 2 become 1, 2 and 3.
                    sql = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
                    dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                    For i = 0 To dt.Rows.Count - 1
                        sql = "UPDATE PolicyTree SET NodeOrder = " & (i + 1) & " WHERE PolicyTreeID = " & dt.Rows(i)("PolicyTreeID")
                        _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    Next

                    ' Runs last, after all PolicyTree deletions, so every employee and tag link to
                    ' a removed id is found.
                    SyncPolicyTreeWithPolicyTreeEmployeeTreeAndPolicyTreeTags()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTheHeadingTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, pNodeId is the parent whose children are processed; that node's own row is
    ''' not touched. The walk is depth-first: each child is deleted or flagged, then its own
    ''' children are handled by recursion, and leaves end the recursion because their query returns
    ''' no rows.
    ''' </summary>
    Public Sub DeleteSubNode(ByVal pNodeId As Integer, ByVal permanentlyDelete As Boolean)
        Dim dt As DataTable
        Dim nodeType As String
        Dim sql As String = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId
        dt = _mainForm.PMFile.Database.ExecuteReader(sql)

        For i As Integer = 0 To dt.Rows.Count - 1
            nodeType = CStr(dt.Rows(i)("NodeType"))
            ' On a permanent delete, PolicyText is removed only for children whose stored NodeType
            ' text equals the enum name Policy.
            If permanentlyDelete Then
                sql = "DELETE FROM PolicyTree WHERE PolicyTreeID = " & dt.Rows(i)("PolicyTreeID")
                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                If nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy) Then
                    sql = "DELETE FROM PolicyText WHERE PolicyTreeID = " & dt.Rows(i)("PolicyTreeID")
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                End If
            Else
                sql = "UPDATE PolicyTree SET Deleted = True WHERE PolicyTreeID = " & dt.Rows(i)("PolicyTreeID")
                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
            End If
            ' Recursion uses the child's id, which the table read above still holds after the
            ' child's row has been deleted.
            DeleteSubNode(CInt(dt.Rows(i)("PolicyTreeID")), permanentlyDelete)
        Next
    End Sub

    ''' <summary>
    ''' Removes only the selected node; unlike DeleteTheHeadingTreeNode, no descendants are visited.
    ''' An emailed policy is only flagged Deleted, keeping its row. Otherwise its tree and text rows
    ''' are deleted, the siblings are renumbered 1..n, and link rows are purged.
    ''' </summary>
    Public Sub DeleteThePolicyTreeNode()
        Dim dt As DataTable
        Dim pNodeId As Integer
        Dim sql As String
        Dim nodeInfo As TNodeInfo
        Dim i As Integer

        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                nodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)

                sql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                pNodeId = CInt(dt.Rows(0)("PNodeID"))

                ' Only this one node's email history is checked, whereas the heading delete checks
                ' the whole branch.
                If Email.EmailedEverBefore(_mainForm.PMFile.Database, nodeInfo.PolicyTreeID) Then
                    sql = "UPDATE PolicyTree SET Deleted = True WHERE PolicyTreeID = " & dt.Rows(0)("PolicyTreeID")
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                Else
                    sql = "DELETE FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    sql = "DELETE FROM PolicyText WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)

                    sql = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
                    dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                    For i = 0 To dt.Rows.Count - 1
                        sql = "UPDATE PolicyTree SET NodeOrder = " & (i + 1) & " WHERE PolicyTreeID = " & dt.Rows(i)("PolicyTreeID")
                        _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    Next

                    SyncPolicyTreeWithPolicyTreeEmployeeTreeAndPolicyTreeTags()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteSelectedTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes PolicyTreeEmployeeTree and PolicyTreeTags rows whose PolicyTreeID no longer exists
    ''' in PolicyTree. Soft-deleted rows still exist, so their links are kept. For example, if tags
    ''' reference ids 5 and 7 and only 5 remains, every tag row for 7 is deleted. Errors are
    ''' reported here, so callers do not see them.
    ''' </summary>
    Private Sub SyncPolicyTreeWithPolicyTreeEmployeeTreeAndPolicyTreeTags()
        Dim dtPolicyTree, dtEmployeeTree As DataTable
        Dim sql As String
        Dim foundRows As DataRow()
        Dim policyTreeId As Integer
        Dim dtTags As DataTable
        Dim i, j As Integer

        Try
            sql = "SELECT * FROM PolicyTree"
            ' All PolicyTree ids are loaded once and looked up in memory with DataTable.Select,
            ' instead of querying per id.
            dtPolicyTree = _mainForm.PMFile.Database.ExecuteReader(sql)

            sql = "SELECT DISTINCT PolicyTreeID FROM PolicyTreeEmployeeTree ORDER BY PolicyTreeID ASC"
            dtEmployeeTree = _mainForm.PMFile.Database.ExecuteReader(sql)
            For i = 0 To dtEmployeeTree.Rows.Count - 1
                policyTreeId = CInt(dtEmployeeTree.Rows(i)("PolicyTreeID"))
                foundRows = dtPolicyTree.Select("PolicyTreeID = " & policyTreeId)
                If foundRows.GetLength(0) = 0 Then
                    sql = "DELETE FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = " & policyTreeId
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                End If
            Next

            sql = "SELECT DISTINCT PolicyTreeID FROM PolicyTreeTags ORDER BY PolicyTreeID ASC"
            dtTags = _mainForm.PMFile.Database.ExecuteReader(sql)
            For j = 0 To dtTags.Rows.Count - 1
                policyTreeId = CInt(dtTags.Rows(j)("PolicyTreeID"))
                foundRows = dtPolicyTree.Select("PolicyTreeID = " & policyTreeId)
                If foundRows.GetLength(0) = 0 Then
                    sql = "DELETE FROM PolicyTreeTags WHERE PolicyTreeID = " & policyTreeId
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SyncPolicyTreeWithPolicyTreeEmployeeTreeAndPolicyTreeTags", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one place earlier among its siblings by rebuilding the whole sibling
    ''' order and rewriting NodeOrder as 1..n. This relies on siblings already being numbered 1..n,
    ''' because row index counter - 1 is taken to be the sibling holding order counter.
    ''' </summary>
    Public Sub MoveUpTreeNode()
        Dim newOrder As ArrayList
        Dim counter As Integer
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim newNodeOrder, nodeOrder, pNodeId As Integer
        Dim sql As String
        Dim policyNo As String = ""
        Dim swapPolicyNo As String = ""
        Dim nodeInfo As TNodeInfo
        Dim i As Integer

        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                nodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)

                sql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                pNodeId = CInt(dt.Rows(0)("PNodeID"))
                nodeOrder = CInt(dt.Rows(0)("NodeOrder"))
                ' A null PolicyNo is turned into the marker "*NULL*" so the swap below can be
                ' skipped for unnumbered nodes.
                policyNo = CStr(IIf(IsDBNull(dt.Rows(0)("PolicyNo")), "*NULL*", dt.Rows(0)("PolicyNo")))

                newNodeOrder = nodeOrder - 1
                ' The first sibling gives 0 here and nothing changes; the sibling query is only
                ' run once a move is possible.
                If newNodeOrder > 0 Then
                    sql = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
                    dt = _mainForm.PMFile.Database.ExecuteReader(sql)

                    ' counter walks target positions 1..n, and rowIndex walks the sorted rows
                    ' while skipping the moved node's own row. Trace A(1), B(2), C(3) with C
                    ' moving up, so newNodeOrder is 2: position 1 takes A, position 2 takes C,
                    ' position 3 takes B, giving A, C, B. Both counters start at 0 as VB locals.
                    newOrder = New ArrayList
                    Do
                        counter += 1
                        If counter = newNodeOrder Then
                            newOrder.Add(nodeInfo.PolicyTreeID)
                            If _mainForm.SwapPolicyRefWhenMovingToolStripMenuItem.Checked And Not policyNo = "*NULL*" And Not IsDBNull(dt.Rows(counter - 1)("PolicyNo")) Then
                                ' The sibling currently at the target position is the one
                                ' displaced, so the two nodes exchange PolicyNo values and the
                                ' numbers keep their positional order. Single quotes are doubled
                                ' to keep them inside the SQL literals.
                                swapPolicyNo = CStr(dt.Rows(counter - 1)("PolicyNo"))
                                sql = "UPDATE PolicyTree SET PolicyNo='" & Replace(policyNo, "'", "''") & "' where PolicyTreeID=" & dt.Rows(counter - 1)("PolicyTreeID")
                                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                                sql = "UPDATE PolicyTree SET PolicyNo='" & Replace(swapPolicyNo, "'", "''") & "' where PolicyTreeID=" & nodeInfo.PolicyTreeID
                                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                                ' The edit box is refreshed so the selected node shows its new
                                ' number straight away.
                                _mainForm.policyNoTextBox.Text = swapPolicyNo
                            End If
                        Else
                            ' The moved node's row is skipped once, because it has already been
                            ' placed at its new position.
                            If dt.Rows(rowIndex)("PolicyTreeID") = nodeInfo.PolicyTreeID Then
                                rowIndex += 1
                            End If
                            newOrder.Add(dt.Rows(rowIndex)("PolicyTreeID"))
                            rowIndex += 1
                        End If
                    Loop While counter < dt.Rows.Count

                    ' Every sibling is rewritten, not just the two that moved, so the stored order
                    ' stays contiguous.
                    For i = 0 To newOrder.Count - 1
                        sql = "UPDATE PolicyTree SET NodeOrder = " & (i + 1) & " WHERE PolicyTreeID = " & newOrder(i)
                        _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveUpTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveUpTreeNode: moves the node one place later, with the same 1..n precondition,
    ''' the same rebuild and the optional PolicyNo swap.
    ''' </summary>
    Public Sub MoveDownTreeNode()
        Dim newOrder As ArrayList
        Dim counter As Integer
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim newNodeOrder, nodeOrder, pNodeId As Integer
        Dim sql As String
        Dim policyNo As String = ""
        Dim swapPolicyNo As String = ""
        Dim nodeInfo As TNodeInfo
        Dim i As Integer

        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                nodeInfo = CType(_mainForm.TreeControl1.SelectedNode.Tag, TNodeInfo)

                sql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & nodeInfo.PolicyTreeID
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                pNodeId = CInt(dt.Rows(0)("PNodeID"))
                nodeOrder = CInt(dt.Rows(0)("NodeOrder"))
                policyNo = CStr(IIf(IsDBNull(dt.Rows(0)("PolicyNo")), "*NULL*", dt.Rows(0)("PolicyNo")))

                ' The siblings are read before the bounds check because the last allowed position
                ' is their count; the last sibling fails the check and nothing changes.
                newNodeOrder = nodeOrder + 1

                sql = "SELECT * FROM PolicyTree WHERE PNodeID = " & pNodeId & " ORDER BY NodeOrder ASC"
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)

                If newNodeOrder <= dt.Rows.Count Then
                    newOrder = New ArrayList
                    ' Trace A(1), B(2), C(3) with A moving down, so newNodeOrder is 2. Position 1
                    ' skips A's row and takes B, position 2 takes A and swaps numbers with row 1
                    ' (B), and position 3 takes C, giving B, A, C.
                    Do
                        counter += 1
                        If counter = newNodeOrder Then
                            newOrder.Add(nodeInfo.PolicyTreeID)
                            If _mainForm.SwapPolicyRefWhenMovingToolStripMenuItem.Checked And Not policyNo = "*NULL*" And Not IsDBNull(dt.Rows(counter - 1)("PolicyNo")) Then
                                swapPolicyNo = CStr(dt.Rows(counter - 1)("PolicyNo"))
                                sql = "UPDATE PolicyTree SET PolicyNo='" & Replace(policyNo, "'", "''") & "' where PolicyTreeID=" & dt.Rows(counter - 1)("PolicyTreeID")
                                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                                sql = "UPDATE PolicyTree SET PolicyNo='" & Replace(swapPolicyNo, "'", "''") & "' where PolicyTreeID=" & nodeInfo.PolicyTreeID
                                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                                _mainForm.policyNoTextBox.Text = swapPolicyNo
                            End If
                        Else
                            If dt.Rows(rowIndex)("PolicyTreeID") = nodeInfo.PolicyTreeID Then
                                rowIndex += 1
                            End If
                            newOrder.Add(dt.Rows(rowIndex)("PolicyTreeID"))
                            rowIndex += 1
                        End If
                    Loop While counter < dt.Rows.Count

                    For i = 0 To newOrder.Count - 1
                        sql = "UPDATE PolicyTree SET NodeOrder = " & (i + 1) & " WHERE PolicyTreeID = " & newOrder(i)
                        _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveDownTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies values for merge fields raised by _mergeTern, matching field names without regard
    ''' to case. It returns True when data has been set and False for any other name, leaving data
    ''' unchanged. Each lookup reads row 0, so the detail table it uses must hold at least one row.
    ''' </summary>
    Private Function _mergeTern_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles _mergeTern.MergeData
        If name.ToUpper = "COMPANYNAME" Then
            ' In the Consultant edition the company name is the consultant's own ConLong. In the
            ' other editions it is the business entity name from GINICompanyDetailsDtTable.
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                data = CStr(GINIConsultantDetailsDtTable.Rows(0)("ConLong"))
            Else
                data = CStr(GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"))
            End If
            Return True
        End If

        ' In the Consultant edition the client name comes from PMClientDetailsDtTable. In the
        ' other editions it is the same company name that COMPANYNAME produces.
        If name.ToUpper = "CLIENTCOMPANYNAME" Then
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                data = CStr(PMClientDetailsDtTable.Rows(0)("BusiEntityName"))
            Else
                data = CStr(GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"))
            End If
            Return True
        End If

        Return False
    End Function

End Class
