Imports Crownwood.DotNetMagic.Controls
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Public Class PolicyTree

    ''' <summary>
    ''' Returns a new empty table with seventeen columns. Ids, Depth, NodeOrder and StatusID are
    ''' Int32, and every other column is String, dates included. On failure it shows a message and
    ''' returns Nothing, so callers must check the result.
    ''' </summary>
    Private Function GetFormattedDataTable() As DataTable

        Try

            Dim formattedDt As New DataTable
            Dim dataC As DataColumn

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.Int32")
            dataC.ColumnName = "PolicyTreeID"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "PolicyName"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "PolicyNo"
            formattedDt.Columns.Add(dataC)


            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.Int32")
            dataC.ColumnName = "Depth"
            formattedDt.Columns.Add(dataC)


            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.Int32")
            dataC.ColumnName = "NodeOrder"
            formattedDt.Columns.Add(dataC)


            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.Int32")
            dataC.ColumnName = "PNodeID"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "NodeType"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "CreatedDate"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "ModifiedDate"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "CreatedBy"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "ModifiedBy"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "ApprovedBy"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.Int32")
            dataC.ColumnName = "StatusID"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "Description"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "Purpose"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "Scope"
            formattedDt.Columns.Add(dataC)

            dataC = New DataColumn
            dataC.DataType = System.Type.GetType("System.String")
            dataC.ColumnName = "Document"
            formattedDt.Columns.Add(dataC)

            Return formattedDt

        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "Error in GetFormattedDataTable", _
              MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return Nothing

        End Try


    End Function

    ''' <summary>
    ''' Appends every descendant of pNodeId in pre-order. For example, with rows A(id 1, parent 0,
    ''' order 2), B(id 2, parent 0, order 1) and C(id 3, parent 2, order 1), a call with 0 adds B,
    ''' C, A. Parent links must form a tree: a row that is its own ancestor would recurse without
    ''' end.
    ''' </summary>
    Private Sub GetOrderedDataTable(ByRef orderedDataTable As DataTable, ByVal pNodeId As Integer)

        Dim foundRows() As DataRow
        ' pNodeId is an Integer, so the filter compares numbers. Sorting by NodeOrder sets the
        ' sibling order.
        foundRows = _jointDt.Select("PNodeID = " & pNodeId, "NodeOrder ASC")

        Dim dr As DataRow
        For Each dr In foundRows

            Dim addDr As DataRow
            addDr = orderedDataTable.NewRow
            addDr("PolicyTreeID") = dr("PolicyTreeID")
            addDr("PolicyName") = dr("PolicyName")
            addDr("PolicyNo") = dr("PolicyNo")
            addDr("Depth") = dr("Depth")
            addDr("NodeOrder") = dr("NodeOrder")
            addDr("PNodeID") = dr("PNodeID")
            addDr("NodeType") = dr("NodeType")
            addDr("CreatedDate") = dr("CreatedDate")
            addDr("ModifiedDate") = dr("ModifiedDate")
            addDr("CreatedBy") = dr("CreatedBy")
            addDr("ModifiedBy") = dr("ModifiedBy")
            addDr("ApprovedBy") = dr("ApprovedBy")
            addDr("StatusID") = dr("StatusID")
            addDr("Description") = dr("Description")
            addDr("Purpose") = dr("Purpose")
            addDr("Scope") = dr("Scope")
            addDr("Document") = dr("Document")

            ' Adding the row before recursing puts the parent ahead of its children.
            orderedDataTable.Rows.Add(addDr)

            ' CInt throws on a DBNull id. There is no Try here, so the exception goes to the
            ' caller.
            GetOrderedDataTable(orderedDataTable, CInt(dr("PolicyTreeID")))

        Next

    End Sub


    ''' <summary>
    ''' Start with parentNode omitted to begin at the roots. The progress bar rises by one for every
    ''' node visited, roots included, so its Maximum must be at least the total node count or
    ''' setting Value throws. Root nodes are never passed to DeleteTreeNode; only their descendants
    ''' are.
    ''' </summary>
    Public Sub TraverseTreeNodesToRemove(ByVal removeAllPoliciesForm As RemoveAllPoliciesForm, ByVal deletePermanently As Boolean, Optional ByVal parentNode As Node = Nothing)

        If parentNode Is Nothing Then

            ' Loop through the root nodes
            Dim iX As Integer
            Dim currentNode As Node

            For iX = 0 To Me._mainForm.TreeControl1.Nodes.Count - 1

                ' Obtain node object
                currentNode = Me._mainForm.TreeControl1.Nodes(iX)
                ' The root's step is counted before its subtree is walked.
                removeAllPoliciesForm.ProgressBar1.Value += 1
                TraverseTreeNodesToRemove(removeAllPoliciesForm, deletePermanently, currentNode)

            Next

        Else

            ' Loop through the child nodes
            Dim iX As Integer
            Dim currentNode As Node
            ' This instance is replaced by each child's Tag. The Tag must hold a TNodeInfo, or
            ' CType throws.
            Dim nodeInfo As New TNodeInfo

            For iX = 0 To parentNode.Nodes.Count - 1

                ' Obtain node object
                currentNode = parentNode.Nodes(iX)

                ' Obtain user object from node
                nodeInfo = _
                  CType(currentNode.Tag, TNodeInfo)

                ' Show on display
                removeAllPoliciesForm.Label1.Text = "Removing " & currentNode.Text & "..."
                ' Refresh repaints the label at once, because this loop runs without yielding to
                ' the message loop.
                removeAllPoliciesForm.Label1.Refresh()

                ' The parent's records go before its children are visited. The tree control's
                ' nodes are left in place, so the walk below still finds the children.
                DeleteTreeNode(nodeInfo.PolicyTreeID, deletePermanently)

                removeAllPoliciesForm.ProgressBar1.Value += 1

                ' Recursively call this function
                ' so we eventually traverse every child
                ' at every depth
                TraverseTreeNodesToRemove(removeAllPoliciesForm, deletePermanently, currentNode)

            Next

        End If

    End Sub

    ''' <summary>
    ''' Works on one policy id. Errors are shown in a message box and then swallowed, so the
    ''' traversal goes on to the next node.
    ''' </summary>
    Private Sub DeleteTreeNode(ByVal policyTreeID As Integer, ByVal deletePermanently As Boolean)

        Try

            Dim sqlString As String

            If deletePermanently = True Then

                sqlString = "DELETE FROM PolicyTree " & _
                            "WHERE PolicyTreeID = " & policyTreeID
                ' The tree row is deleted first. If this throws, the Catch also skips the
                ' PolicyText delete.
                Call Me._mainForm.PMFile.Database.ExecuteNonQuery(sqlString)

                sqlString = "DELETE FROM PolicyText " & _
                            "WHERE PolicyTreeID = " & policyTreeID
                Call Me._mainForm.PMFile.Database.ExecuteNonQuery(sqlString)

            Else

                ' The soft delete only flags the tree row and leaves its PolicyText rows in place.
                sqlString = "UPDATE PolicyTree " & _
                            "SET Deleted = True " & _
                            "WHERE PolicyTreeID = " & policyTreeID

                Call Me._mainForm.PMFile.Database.ExecuteNonQuery(sqlString)

            End If


        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "Error in DeleteTreeNode", _
              MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try


    End Sub

End Class
