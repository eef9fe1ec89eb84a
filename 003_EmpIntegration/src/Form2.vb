Imports SpreadsheetGear, System.IO
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Lets the user load a source spreadsheet into the workbook view and pick a destination database
''' whose employeeTree table is shown as a tree, then copies each spreadsheet row into that table.
''' btnSource_Click loads the workbook, and btnSearchDest_Click has DisplayTree open the database
''' and hand it back through odbDest. btnAdd_Click needs odbDest to be set, then inserts one
''' employee per row under a group matched by name, creating the group under node 1 when none
''' matches, and writes a status into the row. Afterwards it closes the connection and calls
''' DisplayTree again, which reopens odbDest and redraws the tree, while frmMsg shows progress
''' throughout.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Queried by AddDataEmployee for the row behind each node it copies.
    ''' </summary>
    Dim oDBSrc As clsDatabase
    ''' <summary>
    ''' Assigned only through DisplayTree's ByRef argument and Nothing until a destination is
    ''' chosen, which btnAdd_Click checks before copying.
    ''' </summary>
    Dim odbDest As clsDatabase
    Dim isCopying As Boolean = False
    Dim isFirstLoad As Boolean = True

    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled, and DisplayTree treats a blank path as
    ''' no choice.
    ''' </summary>
    Private Function SelectFile() As String
        SelectFile = ""

        Dim dlgOpenFile As New OpenFileDialog
        With dlgOpenFile
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "kpd"
            .Filter = "KPD Files (*.KPD)|*.KPD|All Files (*.*)|*.*"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            Dim dr As DialogResult = .ShowDialog()

            If dr = DialogResult.OK Then
                SelectFile = .FileName

            End If
        End With
    End Function

    ''' <summary>
    ''' Cancelling the dialog keeps the previous path, so that file is reloaded; with no path at all
    ''' the method exits.
    ''' </summary>
    Private Sub btnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click
        Dim dlgOpenFile As New OpenFileDialog
        Dim wb As IWorkbook
        With dlgOpenFile
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "CSV"
            .Filter = "CSV Files (*.CSV)|*.CSV|All Files (*.*)|*.*"
            .InitialDirectory = Application.StartupPath
            Dim dr As DialogResult = .ShowDialog()

            If dr = DialogResult.OK Then
                txtSrc.Text = .FileName

            End If
        End With
        If txtSrc.Text.Trim = "" Then Exit Sub

        ' The view must be locked while its workbook is replaced or changed, and ReleaseLock comes
        ' after the Try so the lock is released even when loading fails.
        wbv.GetLock()
        Try
            wb = SpreadsheetGear.Factory.GetWorkbook(txtSrc.Text.Trim)
            wbv.ActiveWorkbook = wb


            wb.ActiveWorksheet.WindowInfo.DisplayHeadings = False
            wb.ActiveWorksheet.WindowInfo.DisplayGridlines = False
            wb.ActiveWorksheet.WindowInfo.DisplayOutline = False
            ' Protection stops edits in the view, and btnAdd_Click lifts it only while it writes a
            ' row's status.
            wb.ActiveWorksheet.ProtectContents = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        wbv.ReleaseLock()
    End Sub

    ''' <summary>
    ''' On cancel TxtDest is cleared but DisplayTree exits early, so odbDest keeps any earlier
    ''' connection.
    ''' </summary>
    Private Sub btnSearchDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchDest.Click
        TxtDest.Text = SelectFile()
        DisplayTree(TxtDest.Text, tvDest, odbDest)

    End Sub

    ''' <summary>
    ''' Opens a new connection for the file and returns it through odb before any check on the data,
    ''' then loads the whole table once and builds the tree in memory with DataTable.Select. Only
    ''' the first row with pnodeID 0 becomes the root, and if none exists the tree stays cleared.
    ''' </summary>
    Private Sub DisplayTree(ByVal srcFile As String, ByRef tv As TreeControl, ByRef odb As clsDatabase)
        Dim sSQL As String
        Dim dt As System.Data.DataTable
        If srcFile.Trim = "" Then Exit Sub
        If tv Is Nothing Then Exit Sub

        If Not (System.IO.File.Exists(srcFile.Trim)) Then
            MsgBox("File " & srcFile & " is not exist.")
            Exit Sub
        End If


        odb = New clsDatabase(srcFile, "ADMIN", "")
        sSQL = "select * from employeeTree"
        dt = odb.ExecuteReader(sSQL)
        tv.Nodes.Clear()
        Dim dr As DataRow() = dt.Select("pnodeID=0")


        If dr.Length < 1 Then
            MsgBox("Root Employee tree not found ...!")
            Exit Sub
        End If
        Dim nd As New Node(dr(0)("GroupName"))
        nd.Key = dr(0)("EmployeeTreeID")
        tv.Nodes.Add(nd)

        DisplayTreeEmployee(dt, nd)
        tv.Expand()
        tv.Invalidate()
    End Sub

    ''' <summary>
    ''' Recursive: under each node it adds the employees first and then the groups, each sorted by
    ''' NodeOrder, and descends into every group. The numeric Key goes into the filter, so a group
    ''' with Key 5 selects rows where pnodeID = 5.
    ''' </summary>
    Private Sub DisplayTreeEmployee(ByVal dt As System.Data.DataTable, ByVal pNode As Node)
        Dim drEmp As DataRow() = dt.Select("pnodeID = " & pNode.Key & " and NodeType='EMPLOYEE'", "NodeOrder asc")
        For Each drRow As DataRow In drEmp
            Dim ndEmp As New Node(drRow("LastName").ToString.Trim & ", " & drRow("FirstName"))
            ndEmp.Tag = "EMPLOYEE"
            ndEmp.Key = drRow("EmployeeTreeID")
            pNode.Nodes.Add(ndEmp)
        Next
        Dim drGroup As DataRow() = dt.Select("pnodeID = " & pNode.Key & " and NodeType='GROUP'", "NodeOrder asc")
        For Each drRow As DataRow In drGroup
            Dim ndGrp As New Node(drRow("GroupName"))
            ndGrp.Key = drRow("EmployeeTreeID")
            ndGrp.Tag = "GROUP"
            pNode.Nodes.Add(ndGrp)
            DisplayTreeEmployee(dt, ndGrp)
        Next
    End Sub

    ''' <summary>
    ''' Refresh repaints the message at once, because the copy loops run on the UI thread without
    ''' processing messages.
    ''' </summary>
    Private Sub DispMsg(ByVal sMsg As String)
        frmMsg.lblMsg.Text = sMsg
        frmMsg.Refresh()
    End Sub

    ''' <summary>
    ''' Exits silently unless exactly one source row matches the node's Key. An employee is inserted
    ''' under ParentNodeID with its source Depth and NodeOrder. A group also replaces ParentNodeID
    ''' with its new ID, read back as the highest EmployeeTreeID, which relies on the newest row
    ''' having the largest ID.
    ''' </summary>
    Private Sub AddDataEmployee(ByVal nd As Node, ByRef ParentNodeID As Long)
        'insert to destination
        Dim sSQL As String
        Dim dt As DataTable
        Dim dr As DataRow
        DispMsg("Copying " & nd.Text)
        sSQL = "select * from employeeTree where employeeTreeID=" & nd.Key
        dt = oDBSrc.ExecuteReader(sSQL)
        If dt.Rows.Count <> 1 Then Exit Sub
        dr = dt.Rows(0)
        If nd.Tag = "EMPLOYEE" Then
            sSQL = "insert into EmployeeTree (NodeType, FirstName, LastName, Email, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Employee', '" & dr("FirstName").ToString.Trim.Replace("'", "''") & "', " & _
                " '" & dr("LastName").ToString.Trim.Replace("'", "''") & "', " & _
                       " '" & dr("Email").ToString.Trim.Replace("'", "''") & "', " & dr("Depth") & ", " & _
                        dr("NodeOrder") & ", " & ParentNodeID & ", 0, 0, 0, 0" & " )"
            odbDest.ExecuteNonQuery(sSQL)
        Else
            sSQL = "insert into EmployeeTree (NodeType, GroupName, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Group', '" & _
                   dr("GroupName").ToString.Trim.Replace("'", "''") & "', " & dr("Depth") & ", " & dr("NodeOrder") & ", " & ParentNodeID & ", 0, 0, 0, 0" & " )"
            odbDest.ExecuteNonQuery(sSQL)
            sSQL = "SELECT max(EmployeeTreeID) from employeeTree"
            ParentNodeID = odbDest.ExecuteScalar(sSQL)


        End If
        Delay()
    End Sub
    ''' <summary>
    ''' Busy-waits through 50 million empty iterations on the calling thread.
    ''' </summary>
    Private Sub Delay()

        Dim i, j As Integer
        For i = 1 To 10000
            For j = 1 To 5000
            Next
        Next

    End Sub
    ''' <summary>
    ''' Depth-first walk. NewParentNodeID is reset for each child, so a new group's ID reaches only
    ''' that group's own subtree and not its later siblings.
    ''' </summary>
    Private Sub ProcessGroup(ByVal ndGrp As Node, ByVal ParentNodeID As Long)
        Dim nd As Node
        Dim NewParentNodeID As Long
        For Each nd In ndGrp.Nodes
            NewParentNodeID = ParentNodeID
            AddDataEmployee(nd, NewParentNodeID)
            If nd.Tag = "GROUP" Then
                ProcessGroup(nd, NewParentNodeID)
            End If
        Next
    End Sub
    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        If MsgBox("Do you want to replace with source file ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Replace File") = MsgBoxResult.No Then
            Exit Sub
        End If
        MsgBox("Replacing")

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' All four column numbers must differ; the defaults (first 2, last 1, email 3, group 4)
        ' pass.
        If NumFN.Value = NumLN.Value Or NumFN.Value = NumEmail.Value Or NumFN.Value = NumGroup.Value Or NumLN.Value = NumEmail.Value _
            Or NumLN.Value = NumGroup.Value Or NumEmail.Value = NumGroup.Value Then
            MsgBox("Invalid setting column. Please check again.")
            Exit Sub
        End If
        If odbDest Is Nothing Then
            MsgBox("Choose destination file before processing.")
            Exit Sub
        End If
        If MsgBox("Do you want this data to destination file ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Replace File") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The spinners are 1-based and cell indexes are 0-based, so the default start row 2 reads
        ' index 1.
        Dim StartRowIndex As Integer = NumStart.Value - 1

        Dim FirstName As String = ""
        Dim LastName As String = ""
        Dim Email As String = ""
        Dim sAdd As String = ""

        Dim IsAddGrp As Boolean
        Dim GroupName As String = ""
        Dim ParentNodeID As Long = 0
        Dim CurDepth As Integer = 0
        Dim retCount As Integer = 0
        Dim dt As DataTable = Nothing
        Dim rowCount As Integer = 0

        frmMsg.lblMsg.Text = ""
        frmMsg.Show()
        Dim ws As IWorksheet
        ws = wbv.ActiveWorksheet

        IsAddGrp = False

        Try

            wbv.GetLock()
            ' Endless loop that ends through GoTo Lbl on a fully blank row, or through an
            ' exception.
            Do
                rowCount = rowCount + 1

                ' An empty cell's Value is Nothing, which Convert.ToString turns into an empty
                ' string, so only a fully blank row ends the loop.
                FirstName = Convert.ToString(ws.Cells.Item(StartRowIndex, NumFN.Value - 1).Value).Trim
                LastName = Convert.ToString(ws.Cells.Item(StartRowIndex, NumLN.Value - 1).Value).Trim
                Email = Convert.ToString(ws.Cells.Item(StartRowIndex, NumEmail.Value - 1).Value).Trim
                GroupName = Convert.ToString(ws.Cells.Item(StartRowIndex, NumGroup.Value - 1).Value).Trim

                If FirstName.Trim = "" And LastName.Trim = "" And Email.Trim = "" And GroupName.Trim = "" Then
                    wbv.ReleaseLock()
                    GoTo Lbl
                End If

                DispMsg("Processing data " & rowCount & " Row " & StartRowIndex + 1 & " : " & LastName & ", " & FirstName & " - " & Email)

                IsAddGrp = False

                ' Matches the group name anywhere in the tree and takes the lowest ID.
                dt = odbDest.ExecuteReader("select * from employeeTree where GroupName = '" & GroupName.Replace("'", "''") & "' order by EmployeeTreeID")
                If dt.Rows.Count = 0 Then 'add group id

                    ' A new group goes under node 1 at depth 2 after node 1's existing children:
                    ' with 3 children its NodeOrder is 4, and its employees get depth 3.
                    sAdd = "select count(*) + 1 from employeeTree where pNodeID = 1"
                    retCount = odbDest.ExecuteScalar(sAdd)
                    sAdd = "insert into EmployeeTree (NodeType, GroupName, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Group', '" & _
                        GroupName.Trim.Replace("'", "''") & "', " & 2 & ", " & retCount & ", " & 1 & ", 0, 0, 0, 0" & " )"
                    odbDest.ExecuteNonQuery(sAdd)
                    sAdd = "SELECT max(EmployeeTreeID) from employeeTree"
                    ParentNodeID = odbDest.ExecuteScalar(sAdd)
                    CurDepth = 3
                    IsAddGrp = True
                Else
                    ParentNodeID = dt.Rows(0)("EmployeeTreeID")
                    ' An employee sits one level below its group, so a group at depth 4 gives
                    ' depth 5.
                    CurDepth = dt.Rows(0)("Depth") + 1
                End If

                ' Appends the employee after the group's current children.
                sAdd = "select count(*) + 1 from employeeTree where pNodeID = " & ParentNodeID
                retCount = odbDest.ExecuteScalar(sAdd)

                sAdd = "insert into EmployeeTree (NodeType, FirstName, LastName, Email, Depth, NodeOrder, PNodeID, CreatedBy, ModifiedBy, ApprovedBy, Deleted) values ('Employee', '" & _
                     FirstName.Replace("'", "''") & "',  '" & _
                     LastName.Replace("'", "''") & "',  '" & _
                     Email.Replace("'", "''") & "', " & _
                     CurDepth & ", " & retCount & ", " & ParentNodeID & ", 0, 0, 0, 0" & " )"
                odbDest.ExecuteNonQuery(sAdd)

                ws.ProtectContents = False
                ' The status always goes to index 4 (the fifth column), whatever the column
                ' settings are.
                ws.Cells.Item(StartRowIndex, 4).Value = "DONE" & IIf(IsAddGrp, " - Add Group", "")
                ws.ProtectContents = True
                wbv.Refresh()
                Delay()

                FirstName = ""
                LastName = ""
                Email = ""
                GroupName = ""
                StartRowIndex = StartRowIndex + 1
            Loop
        Catch ex As Exception
            ' All fields blank means the data simply ran out, so only other failures are reported.
            If FirstName.Trim = "" And LastName.Trim = "" And Email.Trim = "" And GroupName.Trim = "" Then
            Else
                MsgBox(ex.Message)
            End If
            wbv.ReleaseLock()
        End Try

' Reached both by GoTo and after the Try, so the tree is redrawn either way.
Lbl:
        DispMsg("Refresh Destination treee....")
        If odbDest.Connection.State <> ConnectionState.Closed Then
            Try
                odbDest.Connection.Close()
                ' DisplayTree below assigns odbDest again through its ByRef argument with a fresh
                ' connection.
                odbDest = Nothing
            Catch
            End Try
        End If
        DisplayTree(TxtDest.Text, tvDest, odbDest)
        frmMsg.Close()
        MsgBox("Finish")

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Close()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Hides gridlines and headings on the workbook the view holds before any source file is
        ' loaded.
        wbv.GetLock()
        wbv.ActiveWorksheet.WindowInfo.DisplayGridlines = False
        wbv.ActiveWorksheet.WindowInfo.DisplayHeadings = False
        wbv.ReleaseLock()
    End Sub
End Class
