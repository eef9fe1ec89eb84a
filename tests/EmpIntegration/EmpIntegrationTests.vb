' Builds two employee database files in a fresh temporary folder before each test, then drives
' Form1 and Form2 as a user would and checks what lands in the destination file. MakeKpd creates
' the EmployeeTree table and inserts rows through PM.Rows. The tests press the forms' buttons
' while a Dialogs object answers, in queue order, each modal file dialog or message box the click
' opens. Results are read back by querying the destination file with PM.Rows, and by reading the
' forms' trees or worksheet. TearDown must dispose every open form before it deletes the folder
' that holds the files.
Imports EmpIntegration
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' 003: the employee trees of two employee databases, copied through Form1 (whole tree, or
''' dragged nodes) and filled from a CSV file through Form2.
''' </summary>
<TestFixture>
Public Class EmpIntegrationTests
    ''' <summary>
    ''' Per-test folder that holds every database and CSV file a test makes; TearDown deletes it
    ''' with everything in it.
    ''' </summary>
    Private _dir As String
    ''' <summary>
    ''' Source file: a root group with id 1 and parent 0, a Sales group (id 2) under it holding one
    ''' employee, and a second employee directly under the root.
    ''' </summary>
    Private _src As String
    ''' <summary>
    ''' Destination file: a root group with id 1 and a Team group with id 2 under it, so the tests
    ''' can expect copied rows to get parent 1 or 2.
    ''' </summary>
    Private _dest As String

    <SetUp>
    Public Sub MakeDatabases()
        ' The "N" format gives 32 hex digits with no hyphens, so each test gets its own folder
        ' name and leftovers from earlier runs cannot clash.
        _dir = Path.Combine(Path.GetTempPath(), "emp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_dir)
        ' Each string is id, group, first, last, parent, type, order. The row with parent 0 is the
        ' root here; the noroot file in the first test has no such row.
        _src = MakeKpd("src.kpd", "1,Company,,,0,GROUP,1", "2,Sales,,,1,GROUP,1", "3,,Ann,Smith,2,EMPLOYEE,1", "4,,Bob,Jones,1,EMPLOYEE,1")
        _dest = MakeKpd("dest.kpd", "1,Head Office,,,0,GROUP,1", "2,Team,,,1,GROUP,1")
    End Sub

    <TearDown>
    Public Sub RemoveDatabases()
        ' ToList takes a copy first, because disposing a form removes it from OpenForms while the
        ' loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>An employee database with the EmployeeTree table 002 creates, and rows "id,group,first,last,parent,type,order".</summary>
    Private Function MakeKpd(ByVal name As String, ByVal ParamArray rows() As String) As String
        Dim file As String = Path.Combine(_dir, name)
        ' The file is written, empty, before clsDatabase is opened on that path.
        IO.File.WriteAllBytes(file, New Byte() {})
        Dim db As New clsDatabase(file, "ADMIN", "")
        ' Only some of these columns are filled by the inserts below; the rest stay empty.
        db.ExecuteNonQuery("CREATE TABLE EmployeeTree (EmployeeTreeID AUTOINCREMENT PRIMARY KEY, GroupName TEXT(200), FirstName TEXT(200), LastName TEXT(200), " &
            "Email TEXT(200), EmployeeID TEXT(200), DateOfBirth DATETIME, Gender BIT, Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(20), " &
            "CreatedBy BIT, ModifiedBy BIT, ApprovedBy BIT, Deleted BIT)")
        For Each r As String In rows
            ' A plain split with no quoting, so a field cannot hold a comma. Empty fields come out
            ' as "": for example, "2,Sales,,,1,GROUP,1" gives first and last names of "" and a
            ' parent of 1.
            Dim v() As String = r.Split(","c)
            ' Ids are given explicitly so the tests can refer to ids 1 and 2. The email is the
            ' first name plus a fixed suffix, so group rows get only the suffix, and Depth is 1 on
            ' every row whatever its place in the tree.
            PM.Rows(file, "INSERT INTO EmployeeTree (EmployeeTreeID, GroupName, FirstName, LastName, Email, PNodeID, NodeType, NodeOrder, Depth) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 1)",
                    CInt(v(0)), v(1), v(2), v(3), v(2) & "@example.com", CInt(v(4)), v(5), CInt(v(6)))
        Next
        ' The table was made through db's connection, but the inserts went through the separate
        ' connections that PM.Rows opens and closes; this one is closed here too.
        db.Connection.Close()
        Return file
    End Function

    ''' <summary>Shows Form1 and loads both files through its Search buttons and file dialogs.</summary>
    Private Function LoadedForm1() As Form1
        Dim f As New Form1
        f.Show()
        ' Answers are used in the order dialogs appear: the first file dialog, opened by
        ' btnSource, gets the source file, and the second gets the destination. The two clicks
        ' must keep this order.
        Using New Dialogs(Dialogs.PickFile(_src), Dialogs.PickFile(_dest))
            f.btnSource.PerformClick()
            f.btnSearchDest.PerformClick()
        End Using
        Return f
    End Function

    <Test>
    Public Sub LoadsBothTreesAndSaysWhenAFileHasNoRoot()
        Dim f As Form1 = LoadedForm1()
        ' A group node shows its GroupName.
        Assert.AreEqual("Company", f.tvSrc.Nodes(0).Text)
        ' An employee node shows "Last, First". The expected order puts the employee before the
        ' Sales group, although both rows have NodeOrder 1.
        Assert.AreEqual(New String() {"Jones, Bob", "Sales"}, f.tvSrc.Nodes(0).Nodes.Cast(Of Node).Select(Function(n) n.Text).ToArray())
        ' Nodes(1) is the Sales group, and its only child is the employee inserted with parent 2.
        Assert.AreEqual("Smith, Ann", f.tvSrc.Nodes(0).Nodes(1).Nodes(0).Text)
        Assert.AreEqual("Team", f.tvDest.Nodes(0).Nodes(0).Text)

        ' Parent 3 does not exist in this file and no row has parent 0, so no root can be found.
        Dim noRoot As String = MakeKpd("noroot.kpd", "5,Orphans,,,3,GROUP,1")
        ' The first answer picks the file and the second acknowledges the message box that reports
        ' the missing root.
        Using d As New Dialogs(Dialogs.PickFile(noRoot), Dialogs.Reply(DialogResult.OK))
            f.btnSource.PerformClick()
            Assert.That(d.Seen.Last(), Does.Contain("Root Employee tree not found"))
        End Using
        ' After the failed load the source tree is emptied, not left showing the earlier file.
        Assert.AreEqual(0, f.tvSrc.Nodes.Count)
        ' With no answers queued, any dialog would be cancelled but still recorded in Seen, so an
        ' empty Seen shows that nothing was opened.
        Using d As New Dialogs()
            f.btnAdd.PerformClick()
            Assert.IsEmpty(d.Seen, "Add with no source tree does nothing")
        End Using
    End Sub

    <Test>
    Public Sub AddBeforeTheDestinationIsLoadedDoesNothing()
        Dim f As New Form1
        f.Show()
        Using d As New Dialogs(Dialogs.PickFile(_src))
            f.btnSource.PerformClick()
            f.btnAdd.PerformClick()
            ' The only dialog is the one the source Search button opened; Add with no destination
            ' loaded shows nothing.
            Assert.AreEqual(1, d.Seen.Count, "only the file dialog")
        End Using
        ' The destination still holds only its two set-up rows.
        Assert.AreEqual(2, PM.Rows(_dest, "SELECT * FROM EmployeeTree").Rows.Count)
    End Sub

    <Test>
    Public Sub CopiesTheWholeSourceTreeUnderTheDestinationRoot()
        Dim f As Form1 = LoadedForm1()
        ' Yes confirms the copy and OK closes the message that ends in "Finish".
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
            f.btnAdd.PerformClick()
            Assert.That(d.Seen.Last(), Does.EndWith("Finish"))
        End Using
        ' PNodeID 1 is the destination root's id, so the copied Sales group sits directly under
        ' the root.
        Dim sales As DataTable = PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE GroupName = 'Sales' AND PNodeID = 1")
        Assert.AreEqual(1, sales.Rows.Count)
        ' The destination root already has Team at order 1. The copied employee takes 2, and Sales
        ' takes 3.
        Assert.AreEqual(3, CInt(sales.Rows(0)("NodeOrder")), "after Team and Jones")
        ' The new Sales row's id is assigned on insert, so it is read from the query above rather
        ' than assumed.
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Smith' AND PNodeID = ?", sales.Rows(0)("EmployeeTreeID")).Rows.Count)
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Jones' AND PNodeID = 1").Rows.Count)
        ' The reloaded destination root now has Team plus the two copied nodes.
        Assert.AreEqual(3, f.tvDest.Nodes(0).Nodes.Count, "the destination tree is shown again")
    End Sub

    <Test>
    Public Sub DraggedSourceNodesLandUnderTheDestinationGroup()
        Dim f As Form1 = LoadedForm1()
        ' Child 0 is the employee and child 1 is the Sales group, as the first test shows.
        Dim jones As Node = f.tvSrc.Nodes(0).Nodes(0), sales As Node = f.tvSrc.Nodes(0).Nodes(1)
        ' Jones clicked, then Sales Ctrl+clicked; the drag starts on Jones and passes over the source tree.
        f.tvSrc.SelectedNode = jones
        ' Ctrl is held so the second selection joins the first instead of replacing it. The
        ' Finally block lets the key go even if the selection throws, so later tests do not see
        ' Ctrl still down.
        HoldControlKey(True)
        Try
            CType(f.tvSrc, TreeView).SelectedNode = sales
        Finally
            HoldControlKey(False)
        End Try
        ' OnDragOver is protected, so it is raised through reflection, at the employee's place in
        ' the source tree.
        Invoke(f.tvSrc, "OnDragOver", DragAt(f.tvSrc, jones))
        Dim team As Node = f.tvDest.Nodes(0).Nodes(0)
        ' The same event object is passed to both the drag-over and the drop, so the drop sees any
        ' Effect that the drag-over handler set on it.
        Dim drag As DragEventArgs = DragAt(f.tvDest, team)
        ' A single Yes answers the confirmation, whose message names the target group.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            Invoke(f.tvDest, "OnDragOver", drag)
            Invoke(f.tvDest, "OnDragDrop", drag)
            Assert.That(d.Seen.First(), Does.Contain("under Team"))
        End Using
        ' PNodeID 2 is Team's id in the destination file.
        Dim salesRows As DataTable = PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE GroupName = 'Sales' AND PNodeID = 2")
        Assert.AreEqual(1, salesRows.Rows.Count)
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Smith' AND PNodeID = ?", salesRows.Rows(0)("EmployeeTreeID")).Rows.Count)
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Jones' AND PNodeID = 2").Rows.Count, "both selected nodes are copied")
    End Sub

    ''' <summary>A drag at the middle of the node's label, in screen coordinates as Windows Forms gives them.</summary>
    Private Shared Function DragAt(ByVal tree As TreeControl, ByVal n As Node) As DragEventArgs
        ' A point 5 pixels inside the label's left edge, at its vertical middle. For bounds (40,
        ' 18, 60, 16) that is (45, 26) in client coordinates, before PointToScreen converts it.
        Dim centre As Point = tree.PointToScreen(New Point(n.Bounds.X + 5, n.Bounds.Y + n.Bounds.Height \ 2))
        ' The data object wraps the node itself; key state 0 means no keys held, and Copy is both
        ' the allowed and the current effect.
        Return New DragEventArgs(New DataObject(n), 0, centre.X, centre.Y, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    ''' <summary>Holds the Ctrl key down or lets it go, in the key state that Mono's X11 keyboard keeps for Control.ModifierKeys.</summary>
    Private Shared Sub HoldControlKey(ByVal down As Boolean)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
        ' Keyboard is a static field, so it is read with Nothing as the instance.
        Dim keyboard As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", flags).GetValue(Nothing)
        ' The byte array is returned by reference, so writing into it changes the keyboard's own
        ' key state.
        Dim keyStates() As Byte = CType(keyboard.GetType().GetField("key_state_table", flags).GetValue(keyboard), Byte())
        ' Indexed by the key code; &H80 is written for down and 0 for up.
        keyStates(Keys.ControlKey) = If(down, CByte(&H80), CByte(0))
    End Sub

    <Test>
    Public Sub DroppingOnAnEmployeeIsRefused()
        Dim f As Form1 = LoadedForm1()
        f.tvSrc.SelectedNode = f.tvSrc.Nodes(0).Nodes(0)
        f.tvDest.SelectedNode = f.tvDest.Nodes(0)
        ' Setting Tag to "EMPLOYEE" makes the selected destination root be taken as an employee
        ' node.
        f.tvDest.SelectedNode.Tag = "EMPLOYEE"
        ' No data and a point of (-1, -1): the refusal shown comes before either one would be
        ' needed.
        Dim drag As New DragEventArgs(Nothing, 0, -1, -1, DragDropEffects.Copy, DragDropEffects.Copy)
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK))
            Invoke(f.tvDest, "OnDragDrop", drag)
            Assert.That(d.Seen.Single(), Does.Contain("Can not copy under Employee"))
        End Using
        ' No row was added to the destination.
        Assert.AreEqual(2, PM.Rows(_dest, "SELECT * FROM EmployeeTree").Rows.Count)
    End Sub

    <Test>
    Public Sub ImportsEmployeesFromACsvFileAndMarksEachRowDone()
        Dim csv As String = Path.Combine(_dir, "staff.csv")
        ' A header line, then two rows with LF line endings. Team exists in the destination (id 2)
        ' but Warehouse does not.
        File.WriteAllText(csv, "Last,First,Email,Group" & vbLf & "Brown,Carl,carl@example.com,Team" & vbLf & "Green,Dana,dana@example.com,Warehouse" & vbLf)
        Dim f As New Form2
        f.Show()
        ' Answers in order: the CSV file, the destination file, Yes to confirm, and OK to the
        ' closing message.
        Using d As New Dialogs(Dialogs.PickFile(csv), Dialogs.PickFile(_dest), Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
            f.btnSource.PerformClick()
            f.btnSearchDest.PerformClick()
            f.btnAdd.PerformClick()
            Assert.That(d.Seen.Last(), Does.EndWith("Finish"))
        End Using
        ' The row for an existing group goes under Team, whose id is 2.
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Brown' AND FirstName = 'Carl' AND PNodeID = 2").Rows.Count)
        Dim warehouse As DataTable = PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE GroupName = 'Warehouse' AND PNodeID = 1")
        Assert.AreEqual(1, warehouse.Rows.Count, "a missing group is created under the root")
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Green' AND PNodeID = ?", warehouse.Rows(0)("EmployeeTreeID")).Rows.Count)
        ' Rows 1 and 2 hold the two data rows, with the header at row 0. Column 4 lies past the
        ' four CSV columns and holds each row's status.
        Assert.AreEqual("DONE", f.wbv.ActiveWorksheet.Cells(1, 4).Value)
        Assert.AreEqual("DONE - Add Group", f.wbv.ActiveWorksheet.Cells(2, 4).Value)
    End Sub

    <Test>
    Public Sub ARowWithAnEmptyFirstNameDoesNotEndTheImport()
        Dim csv As String = Path.Combine(_dir, "gap.csv")
        ' The first data row has an empty first-name field; the row after it is complete.
        File.WriteAllText(csv, "Last,First,Email,Group" & vbLf & "White,,white@example.com,Team" & vbLf & "Green,Dana,dana@example.com,Team" & vbLf)
        Dim f As New Form2
        f.Show()
        Using d As New Dialogs(Dialogs.PickFile(csv), Dialogs.PickFile(_dest), Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
            f.btnSource.PerformClick()
            f.btnSearchDest.PerformClick()
            f.btnAdd.PerformClick()
        End Using
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'Green' AND PNodeID = 2").Rows.Count, "the row after it is imported")
        ' The empty first name is stored as an empty string, since a Null would not match = ''.
        Assert.AreEqual(1, PM.Rows(_dest, "SELECT * FROM EmployeeTree WHERE LastName = 'White' AND FirstName = '' AND PNodeID = 2").Rows.Count)
    End Sub

    <Test>
    Public Sub ReplaceShowsItsMessageAndCloseClosesTheForm()
        Dim f As New Form2
        f.Show()
        ' The designer hides the button; shown, it asks and answers as its handler says.
        f.btnReplace.Visible = True
        ' Yes answers the button's question and OK closes the message that ends with ":
        ' Replacing"; each Seen entry is the title, ": ", then the message.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
            f.btnReplace.PerformClick()
            Assert.That(d.Seen.Last(), Does.EndWith(": Replacing"))
        End Using
        f.btnSave.PerformClick()
        ' Either a disposed form or a hidden one counts as closed.
        Assert.IsTrue(f.IsDisposed OrElse Not f.Visible)
    End Sub

    ''' <summary>
    ''' Finds a non-public instance method by name only and calls it with the one argument; this is
    ''' how protected event raisers such as OnDragOver are reached.
    ''' </summary>
    Private Shared Sub Invoke(ByVal target As Object, ByVal method As String, ByVal arg As Object)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {arg})
    End Sub
End Class
