Imports System
Imports System.IO
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Common
Public Class Form1
    ''' <summary>
    ''' Both fields are passed ByRef into DisplayTree, which stores the newly created clsDatabase in
    ''' them; AddDataEmployee then reads rows from oDBSrc and writes new rows into odbDest.
    ''' </summary>
    Dim oDBSrc As clsDatabase
    Dim odbDest As clsDatabase
    ''' <summary>
    ''' Set by tvSrc_NodeDrag when a drag starts with source nodes selected. It is cleared by a
    ''' mouse-up on tvSrc or after a drop. While it is set, a mouse-up on tvDest runs the drop
    ''' handler.
    ''' </summary>
    Dim isCopying As Boolean = False
    Dim isFirstLoad As Boolean = True
    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled. DisplayTree then exits early, so the
    ''' previous tree and database object stay in place.
    ''' </summary>
    Private Function SelectFile() As String
        Dim strPath As String = ""
        Dim [of] As OpenFileDialog
        [of] = New OpenFileDialog
        With [of]
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "kpd"
            .Filter = "KPD Files (*.KPD)|*.KPD|All Files (*.*)|*.*"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                strPath = .FileName
            End If
        End With
        Return strPath
    End Function
    Private Sub btnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click
        txtSrc.Text = SelectFile()
        DisplayTree(txtSrc.Text, tvSrc, oDBSrc)
    End Sub
    Private Sub btnSearchDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchDest.Click
        TxtDest.Text = SelectFile()
        DisplayTree(TxtDest.Text, tvDest, odbDest)
    End Sub
    ''' <summary>
    ''' Reads the whole employeeTree table into memory and builds the view from the first row whose
    ''' pnodeID is 0. Because odb is ByRef, the caller's field is replaced before the root check,
    ''' even if no root is found.
    ''' </summary>
    Private Sub DisplayTree(ByVal srcFile As String, ByRef tv As TreeControl, ByRef odb As clsDatabase)

        If srcFile.Trim = "" Then Exit Sub

        If tv Is Nothing Then Exit Sub

        If IO.File.Exists(srcFile.Trim) = False Then
            MsgBox("File " & srcFile & " is not exist.")
            Exit Sub
        End If
        odb = New clsDatabase(srcFile, "ADMIN", "")
        Dim sSQL As String = "select * from employeeTree"
        Dim dt As DataTable
        dt = odb.ExecuteReader(sSQL)

        ' The view is cleared before the root check, so a file without a root row leaves an empty
        ' tree.
        tv.Nodes.Clear()
        Dim dr() As DataRow = dt.Select("pnodeID=0")
        If dr.Length < 1 Then
            MsgBox("Root Employee tree not found ...!")
            Exit Sub
        End If
        Dim ndParent As Node
        ndParent = New Node(dr(0)("GroupName"))
        ' Key holds EmployeeTreeID. It is later used as the filter value for children, as the
        ' source-row lookup in AddDataEmployee, and as the destination parent ID on a drop.
        ndParent.Key = dr(0)("EmployeeTreeID")
        tv.Nodes.Add(ndParent)
        DisplayTreeEmployee(dt, ndParent)
        tv.Expand()
        tv.Invalidate()
    End Sub
    ''' <summary>
    ''' Recursively adds all employees of a node first, then all subgroups, each sorted by
    ''' NodeOrder. An employee with NodeOrder 3 therefore still appears above a group with NodeOrder
    ''' 1. The root node gets no Tag.
    ''' </summary>
    Private Sub DisplayTreeEmployee(ByVal dt As DataTable, ByVal pNode As Node)
        Dim drEmp() As DataRow = dt.Select("pnodeID = " & pNode.Key & " and NodeType='EMPLOYEE'", "NodeOrder asc")
        Dim dr As DataRow
        Dim ndChild As Node
        For Each dr In drEmp
            ndChild = New Node(dr("LastName").ToString.Trim & ", " & dr("FirstName"))
            ndChild.Tag = "EMPLOYEE"
            ndChild.Key = dr("EmployeeTreeID")
            pNode.Nodes.Add(ndChild)
        Next
        drEmp = dt.Select("pnodeID = " & pNode.Key & " and NodeType='GROUP'", "NodeOrder asc")
        Dim ndGrp As Node
        Dim drGrp As DataRow
        For Each drGrp In drEmp
            ndGrp = New Node(drGrp("GroupName"))
            ndGrp.Key = drGrp("EmployeeTreeID")
            ndGrp.Tag = "GROUP"
            pNode.Nodes.Add(ndGrp)
            DisplayTreeEmployee(dt, ndGrp)
        Next
    End Sub
    ''' <summary>
    ''' Refresh repaints the message form immediately, because the copy runs on the UI thread
    ''' without processing messages.
    ''' </summary>
    Private Sub DispMsg(ByVal sMsg As String)
        frmMsg.lblMsg.Text = sMsg
        frmMsg.Refresh()
    End Sub

    ''' <summary>
    ''' Re-reads the node's row from the source by its Key and inserts a copy into the destination.
    ''' If the lookup does not return exactly one row, nothing is inserted and ParentNodeID keeps
    ''' its value. For a group, ParentNodeID comes back holding the new group's ID, so callers place
    ''' its children under it.
    ''' </summary>
    Private Sub AddDataEmployee(ByVal nd As Node, ByRef ParentNodeID As Long)
        DispMsg("Copying " & nd.Text)
        Dim sSQL As String = "select * from employeeTree where employeeTreeID=" & nd.Key
        Dim dt As DataTable = oDBSrc.ExecuteReader(sSQL)
        If dt.Rows.Count <> 1 Then Exit Sub
        Dim dr As DataRow
        Dim tpos As Integer = 0
        dr = dt.Rows(0)
        If nd.Tag = "EMPLOYEE" Then

            ' Appends the employee after the parent's existing children: a parent with 3 children
            ' gives NodeOrder 4.
            sSQL = "select count(*) + 1 from EmployeeTree where pNodeID = " & ParentNodeID
            tpos = odbDest.ExecuteScalar(sSQL)


            ' Single quotes are doubled so names containing an apostrophe stay inside the SQL
            ' literal. Depth is copied unchanged from the source row.
            sSQL = "insert into EmployeeTree (NodeType, FirstName, LastName, Email, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Employee', '" _
                    & dr("FirstName").ToString.Trim.Replace("'", "''") & "', " _
                    & " '" & dr("LastName").ToString.Trim.Replace("'", "''") & "', " _
                    & " '" & dr("Email").ToString.Trim.Replace("'", "''") & "', " _
                    & dr("Depth") & ", " _
                    & tpos & ", " _
                    & ParentNodeID & ", 0, 0, 0, 0" _
                    & " )"
            odbDest.ExecuteNonQuery(sSQL)
        Else
            sSQL = "select count(*) + 1 from EmployeeTree where pNodeID = " & ParentNodeID
            tpos = odbDest.ExecuteScalar(sSQL)

            sSQL = "insert into EmployeeTree (NodeType, GroupName, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Group', '" _
                  & dr("GroupName").ToString.Trim.Replace("'", "''") & "', " _
                  & dr("Depth") & ", " _
                  & tpos & ", " _
                  & ParentNodeID & ", 0, 0, 0, 0" _
                  & " )"
            odbDest.ExecuteNonQuery(sSQL)

            sSQL = "SELECT max(EmployeeTreeID) from employeeTree"
            ' The highest EmployeeTreeID is taken as the ID of the group just inserted.
            ParentNodeID = odbDest.ExecuteScalar(sSQL)


        End If
        ' The empty loop runs 10000 × 5000 iterations on the UI thread after every copied row.
        Delay()
    End Sub
    Private Sub Delay()
        For i As Integer = 1 To 10000
            For x As Integer = 1 To 5000
            Next
        Next

    End Sub
    ''' <summary>
    ''' Copies every child of ndGrp under ParentNodeID, recursing into groups. idx is reset for each
    ''' child because AddDataEmployee overwrites it for groups. Without the reset, a sibling that
    ''' follows a group would be inserted inside that group.
    ''' </summary>
    Private Sub ProcessGroup(ByVal ndGrp As Node, ByVal ParentNodeID As Long)
        For Each nd As Node In ndGrp.Nodes
            Dim idx As Long = ParentNodeID
            AddDataEmployee(nd, idx)
            If nd.Tag = "GROUP" Then
                ProcessGroup(nd, idx)
            End If
        Next
    End Sub
    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        Dim ret As MsgBoxResult = MsgBox("Do you want to replace with source file ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Replace File")
        If ret = MsgBoxResult.No Then Exit Sub
        MsgBox("Replacing")


    End Sub

    ''' <summary>
    ''' Copies the children of the source root, not the root itself, under destination
    ''' EmployeeTreeID 1. Both files must already be loaded, because this uses tvSrc.Nodes(0) and
    ''' odbDest.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If tvSrc.Nodes.Count < 1 OrElse odbDest Is Nothing Then Exit Sub
        Dim ret As MsgBoxResult = MsgBox("Do you want copy source file to destination structure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Replace File")
        If ret = MsgBoxResult.No Then Exit Sub


        frmMsg.lblMsg.Text = "Start copying...."
        frmMsg.Show()

        ProcessGroup(tvSrc.Nodes(0), 1)

        DispMsg("Refresh Destination treee....")

        ' The destination connection is closed and released before DisplayTree builds a new
        ' clsDatabase through the ByRef field. If Close throws, the old object is replaced anyway.
        If odbDest.Connection.State <> ConnectionState.Closed Then
            Try
                odbDest.Connection.Close()
                odbDest = Nothing
            Catch ex As Exception

            End Try
        End If
        DisplayTree(TxtDest.Text, tvDest, odbDest)
        frmMsg.Close()
        MsgBox("Finish")
    End Sub

    ''' <summary>
    ''' Only closes the form. Every copy has already been written by ExecuteNonQuery.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Close()
    End Sub

    Private Sub tvDest_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvDest.Enter
        tvDest.Focus()
    End Sub

    ''' <summary>
    ''' A fallback for when the drag ends with a plain mouse-up over tvDest. The Nothing arguments
    ''' are harmless because the drop handler reads only form controls and fields.
    ''' </summary>
    Private Sub tvDest_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvDest.MouseUp
        If isCopying Then
            tvDest_NodeDragDrop(Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Uses tvDest.SelectedNode, which NodeDragEnter sets, as the drop target rather than the n
    ''' argument. The target's Tag must be "GROUP". The root has no Tag, so dropping onto the root
    ''' is also rejected.
    ''' </summary>
    Private Sub tvDest_NodeDragDrop(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvDest.NodeDragDrop
        isCopying = False
        If tvSrc.SelectedCount < 1 Then Exit Sub
        If tvDest.SelectedNode Is Nothing Then Exit Sub
        Dim msg As String = "Do you want to copy selected node(s) under " & tvDest.SelectedNode.Text.Trim & " ?"
        If tvDest.SelectedNode.Tag <> "GROUP" Then
            MsgBox("Can not copy under Employee. You should copy under Group.")
            Exit Sub
        End If
        Dim rMsg As MsgBoxResult = MsgBox(msg, vbYesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        If rMsg = MsgBoxResult.No Then Exit Sub
        Dim parentNodeID As Long = 0
        Dim parentTempNode As Long = tvDest.SelectedNode.Key
        Dim nd As Node


        frmMsg.Show()
        For Each nd In tvSrc.SelectedNodes
            ' Each selected node starts again from the target's ID, for the same reason idx is
            ' reset in ProcessGroup.
            parentNodeID = parentTempNode
            AddDataEmployee(nd, parentNodeID)
            If nd.Tag = "GROUP" Then
                ProcessGroup(nd, parentNodeID)
            End If
        Next

        DispMsg("Refresh Destination treee....")

        If odbDest.Connection.State <> ConnectionState.Closed Then
            Try
                odbDest.Connection.Close()
                odbDest = Nothing
            Catch ex As Exception

            End Try
        End If

        DisplayTree(TxtDest.Text, tvDest, odbDest)
        frmMsg.Close()
        ' Cleared so that a later mouse-up on tvDest does not run the copy again.
        isCopying = False
    End Sub

    ''' <summary>
    ''' Selecting the hovered node makes it the target that the drop handler reads. Label3 is hidden
    ''' in the designer, so this text is not shown.
    ''' </summary>
    Private Sub tvDest_NodeDragEnter(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvDest.NodeDragEnter
        tc.SelectedNode = n
        Label3.Text = "isCopying = " & isCopying & " , " & tvSrc.SelectedNodes.Count
    End Sub

    ''' <summary>
    ''' Releasing the mouse over the source tree clears the flag, so no copy follows.
    ''' </summary>
    Private Sub tvSrc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSrc.MouseUp
        isCopying = False
    End Sub

    Private Sub tvDest_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvDest.DragEnter
        tvDest.Focus()
    End Sub

    Private Sub tvSrc_NodeDrag(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.StartDragEventArgs) Handles tvSrc.NodeDrag
        If tvSrc.SelectedCount > 0 Then
            isCopying = True
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If isFirstLoad Then
            isFirstLoad = False
        End If
    End Sub

    ''' <summary>
    ''' A drop inside the source tree copies nothing and only shows a message.
    ''' </summary>
    Private Sub tvSrc_NodeDragDrop(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvSrc.NodeDragDrop
        MsgBox("Drag drop")
    End Sub

    Private Sub tvSrc_NodeDragEnter(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvSrc.NodeDragEnter
        tvSrc.SelectedNode = n
    End Sub
End Class
