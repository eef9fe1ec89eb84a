' Each test builds a handbook from the sample template, selects nodes of its policy tree, and
' drives a menu item or a button of the policy information panel. It then checks both the tree as
' shown and the rows read back from the handbook file. The assertions rely on these sample ids: 1
' is the root Staff Handbook, 2 Human Resources, 3 Health and Safety, 4 Code of Conduct and 5
' Leave. Pick and Settle wait out the timer that loads a selected policy, and Policy, Text and
' Shown read the results. Nested, PickFileIn, ChooseLeave and ChooseEmployees answer dialogs,
' including ones opened from inside another dialog's answer.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>The policy tree's jobs and the policy information panel, on the sample handbook.</summary>
<TestFixture>
Public Class TreeTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>A new handbook from the sample template: Human Resources (Code of Conduct HR-001, Leave HR-002), Health and Safety (Workplace Safety HS-001).</summary>
    Private Shared Function StartSample() As MainForm
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The Home page's Policy Tree picture shows the tree and the policy panel.
        PM.CallPrivate(mf.policyTreePictureBox, "OnClick", EventArgs.Empty)
        Return mf
    End Function

    ''' <summary>Selects the tree node with that text, as a click on it does.</summary>
    Private Shared Sub Pick(ByVal mf As MainForm, ByVal text As String)
        ' Settling first waits out any load still running from the last step, so the new selection
        ' is made on an enabled tree.
        Settle(mf)
        ' FindNode searches the whole tree by text, so a name picks its node wherever it sits and
        ' the sample's names need to be distinct.
        mf.TreeControl1.SelectedNode = PM.FindNode(mf.TreeControl1.Nodes, text)
        Settle(mf)
    End Sub

    ''' <summary>Waits for the opened policy's text, which a timer loads while the tree is disabled.</summary>
    Private Shared Sub Settle(ByVal mf As MainForm)
        ' The short pump first gives the load's timer time to disable the tree; without it, the
        ' wait below could return at once, before the load had started.
        Dialogs.Pump(50)
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
    End Sub

    Private Shared Function Policy(ByVal mf As MainForm, ByVal name As String) As DataRow
        ' The name is passed as a ? parameter, so names with quotes need no escaping, and only the
        ' first matching row is returned.
        Dim dt As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTree WHERE PolicyName = ?", name)
        ' No match gives Nothing, which DeleteThePolicy asserts on; callers that index the result
        ' need the name to exist.
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
    End Function

    ''' <summary>The children of a node as the tree shows them, "a, b, c".</summary>
    Private Shared Function Shown(ByVal mf As MainForm, ByVal text As String) As String
        ' For Human Resources in the sample this gives "Code of Conduct, Leave", in the tree's
        ' display order, which the tests use to check the order after moves and pastes.
        Return String.Join(", ", PM.FindNode(mf.TreeControl1.Nodes, text).Nodes.Cast(Of Node)().Select(Function(n) n.Text))
    End Function

    ''' <summary>Answers in turn the dialogs opened inside the answer to outer, leaving outer open.</summary>
    Private Shared Function Nested(ByVal outer As Form, ByVal ParamArray answers() As Action(Of Form)) As Dialogs
        ' The answers are taken in the order given, one for each inner dialog.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answer As Action(Of Form) = Sub(f)
                                            ' The outer form is passed by without using up an
                                            ' answer, so it stays open for the code that called
                                            ' Nested.
                                            If f Is outer Then Return
                                            ' Any dialog beyond the answers given is cancelled
                                            ' rather than left open.
                                            If pending.Count > 0 Then pending.Dequeue()(f) Else f.DialogResult = DialogResult.Cancel
                                        End Sub
        ' There is one handler more than there are answers, to leave room for the outer form. With
        ' one answer there are two handlers: one for the outer form if it is handed over, and one
        ' for the inner dialog. The same lambda is repeated, so all handlers read the one queue.
        Return New Dialogs(Enumerable.Repeat(answer, answers.Length + 1).ToArray())
    End Function

    ''' <summary>
    ''' Dialogs.PickFile for an open dialog whose start folder (the desktop) does not exist here:
    ''' Mono's dialog refuses a path typed there, so it goes to the file's folder first.
    ''' </summary>
    Private Shared Function PickFileIn(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dialogs.PickFile(Path.GetDirectoryName(file))(f)
                   Dialogs.PickFile(file)(f)
               End Sub
    End Function

    <Test>
    Public Sub AddNewHeadingAddsAGroupUnderTheSelectedNode()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Staff Handbook")
        ' The name is typed with spaces around it, and the row is then found as Security, so the
        ' stored name is trimmed.
        Using New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, AddNewHeadingForm).headingNameTextBox.Text = " Security ", "OK"))
            mf.AddNewHeadingToolStripMenuItem1.PerformClick()
        End Using
        Dim r As DataRow = Policy(mf, "Security")
        Assert.AreEqual("Group", r("NodeType"))
        ' PNodeID 1 is the selected root, Staff Handbook; the heading is shown after the two
        ' existing ones and becomes the selected node.
        Assert.AreEqual(1, CInt(r("PNodeID")))
        Assert.AreEqual("Human Resources, Health and Safety, Security", Shown(mf, "Staff Handbook"))
        Assert.AreEqual("Security", mf.TreeControl1.SelectedNode.Text)
    End Sub

    Private Shared Function Text(ByVal mf As MainForm, ByVal name As String) As DataRow
        ' The policy's PolicyTreeID is found through Policy, and its PolicyText row is returned;
        ' the policy must exist and must have a text row, or the indexing throws.
        Return PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID = ?", CInt(Policy(mf, name)("PolicyTreeID"))).Rows(0)
    End Function

    ''' <summary>The SelectResourceForm (or ResetPolicyForm) answer: the resource library's Leave, once its tree is read.</summary>
    Private Shared Sub ChooseLeave(ByVal f As Form)
        ' The tree is found by its control name, so the same answer serves both SelectResourceForm
        ' and ResetPolicyForm.
        Dim tree As TreeControl = Dialogs.Find(Of TreeControl)(f, Function(t) t.Name = "TreeControl1")
        ' The library's tree fills after the form opens, so the answer waits up to 5 seconds for
        ' the Leave node before touching the tree.
        PM.PumpUntil(Function() PM.FindNode(tree.Nodes, "Leave") IsNot Nothing, 5000)
        tree.SelectedNode = PM.FindNode(tree.Nodes, "Leave")
        ' OnClick is protected, so CallPrivate raises it to act as a click on the selected node
        ' before OK is pressed.
        PM.CallPrivate(tree, "OnClick", EventArgs.Empty)
        Dialogs.Click(f, "OK")
    End Sub

    <Test>
    Public Sub AddNewPolicyWizardStepByStepMergesTheAutoText()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Human Resources")
        Using New Dialogs(Sub(f)
                              Dim w As AddNewPolicyForm = DirectCast(f, AddNewPolicyForm)
                              w.policyTitleTextBox.Text = "Travel"
                              ' Next on the title page, the text-source page and the three editors' pages (OK on the last).
                              For page As Integer = 0 To 4
                                  w.nextButton.PerformClick()
                                  ' Each page change gets 300 ms to settle before the next press.
                                  Dialogs.Pump(300)
                              Next
                          End Sub)
            mf.AddNewPolicyToolStripMenuItem1.PerformClick()
        End Using
        Dim r As DataRow = Policy(mf, "Travel")
        ' PN0001 is the ref a new policy gets in this handbook; the blank-policy and SetPolicyRef
        ' tests expect the same value.
        Assert.AreEqual("PN0001", r("PolicyNo"))
        Assert.AreEqual("Ann Smith", r("CreatedBy"))
        ' PNodeID 2 is Human Resources, the node picked before the wizard opened.
        Assert.AreEqual(2, CInt(r("PNodeID")))
        ' The auto text is merged with the policy title and the company name from the first-run
        ' details, Acme Pty Ltd.
        Assert.That(Text(mf, "Travel")("Description"), Does.Contain("The Travel policy of Acme Pty Ltd"))
        Assert.That(Text(mf, "Travel")("Scope"), Does.Contain("The Travel policy applies to"))
        Assert.AreEqual("Code of Conduct, Leave, Travel", Shown(mf, "Human Resources"))
    End Sub

    <Test>
    Public Sub AddNewPolicyWizardImportsAnRtfFile()
        Dim mf As MainForm = StartSample()
        Dim rtf As String = Path.Combine(PM.Root, "Travel.rtf")
        ' A minimal RTF document, whose plain text "Staff travel by train." is what must end up in
        ' the policy's Document.
        File.WriteAllText(rtf, "{\rtf1\ansi Staff travel by train.\par}")
        Pick(mf, "Human Resources")
        Using New Dialogs(Sub(f)
                              Dim w As AddNewPolicyForm = DirectCast(f, AddNewPolicyForm)
                              w.policyTitleTextBox.Text = "Travel"
                              w.nextButton.PerformClick()
                              w.importFromFileRadioButton.Checked = True
                              ' Nested answers the open-file dialog that Browse raises, while the
                              ' wizard itself stays open for the Next press below.
                              Using Nested(f, PickFileIn(rtf))
                                  w.browseButton.PerformClick()
                              End Using
                              w.nextButton.PerformClick()
                          End Sub)
            mf.AddNewPolicyToolStripMenuItem1.PerformClick()
        End Using
        Assert.That(Text(mf, "Travel")("Document"), Does.Contain("Staff travel by train."))
    End Sub

    <Test>
    Public Sub AddNewPolicyWizardTakesTheSectionsOfALibraryResource()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Human Resources")
        Using New Dialogs(Sub(f)
                              Dim w As AddNewPolicyForm = DirectCast(f, AddNewPolicyForm)
                              w.policyTitleTextBox.Text = "Annual Leave"
                              w.nextButton.PerformClick()
                              w.importFromResLibRadioButton.Checked = True
                              ' ChooseLeave answers the resource picker opened by Select; the
                              ' checks below expect Leave's Description, Purpose and Scope to have
                              ' been copied into the new policy.
                              Using Nested(f, AddressOf ChooseLeave)
                                  w.selectButton.PerformClick()
                              End Using
                              w.nextButton.PerformClick()
                          End Sub)
            mf.AddNewPolicyToolStripMenuItem1.PerformClick()
        End Using
        Dim t As DataRow = Text(mf, "Annual Leave")
        Assert.That(t("Description"), Does.Contain("paid annual leave at a time agreed"))
        Assert.That(t("Purpose"), Does.Contain("To let staff rest"))
        Assert.That(t("Scope"), Does.Contain("All permanent staff."))
    End Sub

    <Test>
    Public Sub AddNewPolicyWizardFromLibraryRefusesATakenTitle()
        Dim mf As MainForm = StartSample()
        Dim seen As New List(Of String)
        Pick(mf, "Human Resources")
        Using New Dialogs(Sub(f)
                              Dim w As AddNewPolicyForm = DirectCast(f, AddNewPolicyForm)
                              ' From Library on the title page takes the resource's title, "Leave", and captions Next "OK".
                              Using Nested(f, AddressOf ChooseLeave)
                                  w.fromLibraryButton.PerformClick()
                              End Using
                              ' The message raised by Next is answered OK, and the wizard stays
                              ' open; its text is copied out before the scope ends, and the wizard
                              ' is then cancelled.
                              Using n As Dialogs = Nested(f, Dialogs.Reply(DialogResult.OK))
                                  w.nextButton.PerformClick()
                                  Dialogs.Pump(200)
                                  seen.AddRange(n.Seen)
                              End Using
                              w.cancelButton.PerformClick()
                          End Sub)
            mf.AddNewPolicyToolStripMenuItem1.PerformClick()
        End Using
        Assert.That(String.Join(" | ", seen), Does.Contain("title already exists!"))
        ' Leave already exists in the sample, so after the refusal the file still holds exactly
        ' one Leave row.
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTree WHERE PolicyName = ?", "Leave").Rows.Count)
    End Sub

    <Test>
    Public Sub AddNewPolicyWithoutTheWizardAddsABlankPolicy()
        Dim mf As MainForm = StartSample()
        ' With the wizard off, the add goes through the AddNewPolicyWithBlank dialog from the
        ' other Add New Policy menu item.
        GlobalINIInst.UseWizard = False
        Pick(mf, "Health and Safety")
        Using New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, AddNewPolicyWithBlank).policyNameTextBox.Text = "First Aid", "OK"))
            mf.AddNewPolicyToolStripMenuItem.PerformClick()
        End Using
        Dim r As DataRow = Policy(mf, "First Aid")
        Assert.AreEqual("PN0001", r("PolicyNo"))
        ' The blank policy gets StatusID 2, no Description text, and one PolicyTreeEmployeeTree
        ' row.
        Assert.AreEqual(2, CInt(r("StatusID")))
        Assert.IsTrue(IsDBNull(Text(mf, "First Aid")("Description")))
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = ?", CInt(r("PolicyTreeID"))).Rows.Count)
        ' It is appended after Workplace Safety under Health and Safety.
        Assert.AreEqual("Workplace Safety, First Aid", Shown(mf, "Health and Safety"))
    End Sub

    <Test>
    Public Sub ResetThePolicyTakesTheResourceText()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Leave")
        ' There are three answers in order: Yes to the reset question, ChooseLeave in the resource
        ' picker, and OK to the success message, whose text is the last one seen.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes), AddressOf ChooseLeave, Dialogs.Reply(DialogResult.OK))
            mf.ResetThePolicyToolStripMenuItem1.PerformClick()
            Assert.That(d.Seen.Last(), Does.Contain("has been reset successfully"))
        End Using
        Assert.That(Text(mf, "Leave")("Description"), Does.Contain("paid annual leave at a time agreed"))
        Assert.That(Text(mf, "Leave")("Scope"), Does.Contain("All permanent staff."))
    End Sub

    <Test>
    Public Sub DeleteThePolicyRemovesItsRowsAndRenumbersTheRest()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Code of Conduct")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.DeleteThePolicyToolStripMenuItem1.PerformClick()
            ' Only one message, the Yes confirmation, is expected; any others would show in the
            ' failure text.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Assert.IsNull(Policy(mf, "Code of Conduct"))
        ' PolicyTreeID 4 is Code of Conduct, and its PolicyText row goes with it.
        Assert.AreEqual(0, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID = 4").Rows.Count)
        ' Leave moves from NodeOrder 2 to 1 once the policy before it is gone.
        Assert.AreEqual(1, CInt(Policy(mf, "Leave")("NodeOrder")))
        Assert.AreEqual("Leave", Shown(mf, "Human Resources"))
    End Sub

    <Test>
    Public Sub DeleteTheHeadingRemovesItsSubTree()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Human Resources")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.DeleteTheHeadingToolStripMenuItem1.PerformClick()
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        ' Ids 2, 4 and 5 are Human Resources and its two policies; the heading's own row and both
        ' text rows are removed.
        Assert.AreEqual(0, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTree WHERE PolicyTreeID IN (2, 4, 5)").Rows.Count)
        Assert.AreEqual(0, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID IN (4, 5)").Rows.Count)
        ' Health and Safety is renumbered from 2 to 1 under the root.
        Assert.AreEqual(1, CInt(Policy(mf, "Health and Safety")("NodeOrder")))
        Assert.AreEqual("Health and Safety", Shown(mf, "Staff Handbook"))
    End Sub

    <Test>
    Public Sub RenameEditsTheLabelInPlace()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Leave")
        mf.RenameTheNodeToolStripMenuItem.PerformClick()
        ' The rename opens an in-place editor, the only TextBox inside the tree; Single fails if
        ' there is none or more than one.
        Dim box As TextBox = mf.TreeControl1.Controls.OfType(Of TextBox)().Single()
        box.Text = "Annual Leave"
        ' EndEdit(False) ends the edit and keeps the typed text, and Settle waits for the reload
        ' before the file is read.
        mf.TreeControl1.SelectedNode.EndEdit(False)
        Settle(mf)
        Assert.AreEqual("Annual Leave", Policy(mf, "Annual Leave")("PolicyName"))
        Assert.AreEqual("Code of Conduct, Annual Leave", Shown(mf, "Human Resources"))
        Assert.AreEqual("Annual Leave", mf.TreeControl1.SelectedNode.Text)
    End Sub

    <Test>
    Public Sub MoveUpAndDownSwapThePolicyRefsWhenAsked()
        Dim mf As MainForm = StartSample()
        ' With swapping on, moving Leave up hands it Code of Conduct's ref: HR-002 becomes HR-001,
        ' and the other way round.
        mf.SwapPolicyRefWhenMovingToolStripMenuItem.Checked = True
        Pick(mf, "Leave")
        mf.MoveUpToolStripMenuItem1.PerformClick()
        Assert.AreEqual("Leave, Code of Conduct", Shown(mf, "Human Resources"))
        Assert.AreEqual("HR-001", Policy(mf, "Leave")("PolicyNo"))
        Assert.AreEqual("HR-002", Policy(mf, "Code of Conduct")("PolicyNo"))
        ' With swapping off, moving Leave back down changes only its NodeOrder, from 1 to 2, and
        ' Leave keeps HR-001.
        mf.SwapPolicyRefWhenMovingToolStripMenuItem.Checked = False
        mf.MoveDownToolStripMenuItem1.PerformClick()
        Assert.AreEqual(2, CInt(Policy(mf, "Leave")("NodeOrder")))
        Assert.AreEqual("HR-001", Policy(mf, "Leave")("PolicyNo"))
        Assert.AreEqual("Code of Conduct, Leave", Shown(mf, "Human Resources"))
    End Sub

    <Test>
    Public Sub MoveDownPastAHeadingWhileSwappingPolicyRefs()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Human Resources")
        ' A heading added under Human Resources goes after its two policies, so Leave's next
        ' sibling becomes a heading.
        Using New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, AddNewHeadingForm).headingNameTextBox.Text = "Security", "OK"))
            mf.AddNewHeadingToolStripMenuItem1.PerformClick()
        End Using
        mf.SwapPolicyRefWhenMovingToolStripMenuItem.Checked = True
        Pick(mf, "Leave")
        Using d As New Dialogs()
            ' Leave moves past the heading with no message shown and keeps HR-002, so passing a
            ' heading trades no ref.
            mf.MoveDownToolStripMenuItem1.PerformClick()
            Assert.AreEqual(0, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Assert.AreEqual("Code of Conduct, Security, Leave", Shown(mf, "Human Resources"))
        Assert.AreEqual("HR-002", Policy(mf, "Leave")("PolicyNo"))
    End Sub

    <Test>
    Public Sub CutAndPasteBeforeAfterAndAsChild()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Workplace Safety")
        mf.CutToolStripMenuItem1.PerformClick()
        Pick(mf, "Leave")
        ' Before, on Leave, puts the cut Workplace Safety ahead of Leave under Human Resources, so
        ' its PNodeID becomes 2.
        mf.BeforeToolStripMenuItem1.PerformClick()
        Assert.AreEqual("Code of Conduct, Workplace Safety, Leave", Shown(mf, "Human Resources"))
        Assert.AreEqual(2, CInt(Policy(mf, "Workplace Safety")("PNodeID")))
        Pick(mf, "Code of Conduct")
        mf.CutToolStripMenuItem1.PerformClick()
        Pick(mf, "Leave")
        ' After, on Leave, puts the cut Code of Conduct right behind Leave.
        mf.AfterToolStripMenuItem1.PerformClick()
        Assert.AreEqual("Workplace Safety, Leave, Code of Conduct", Shown(mf, "Human Resources"))
        Pick(mf, "Leave")
        mf.CutToolStripMenuItem1.PerformClick()
        Pick(mf, "Health and Safety")
        ' As Child, on Health and Safety, makes Leave its child with PNodeID 3; Health and Safety
        ' now holds only Leave, since Workplace Safety was moved out earlier.
        mf.AsChildToolStripMenuItem1.PerformClick()
        Assert.AreEqual("Leave", Shown(mf, "Health and Safety"))
        Assert.AreEqual(3, CInt(Policy(mf, "Leave")("PNodeID")))
        Assert.AreEqual("Workplace Safety, Code of Conduct", Shown(mf, "Human Resources"))
        ' A heading pasted one level deeper takes its policies down with it.
        Pick(mf, "Human Resources")
        mf.CutToolStripMenuItem1.PerformClick()
        Pick(mf, "Health and Safety")
        mf.AsChildToolStripMenuItem1.PerformClick()
        ' Depth counts levels down the tree: Human Resources was a sibling of Health and Safety at
        ' depth 2 and goes to 3, and its policy Code of Conduct goes from 3 to 4.
        Assert.AreEqual(3, CInt(Policy(mf, "Human Resources")("Depth")))
        Assert.AreEqual(4, CInt(Policy(mf, "Code of Conduct")("Depth")))
    End Sub

    <Test>
    Public Sub SetPolicyRefRenumbersByGroupAndSequence()
        Dim mf As MainForm = StartSample()
        Using New Dialogs(Sub(f)
                              Dim d As FrmSetPolicyRef = DirectCast(f, FrmSetPolicyRef)
                              ' Tab 0 is the style the assertions read as prefix, group number, a
                              ' dot, then the policy's position within its group.
                              d.TabStyle.SelectedIndex = 0
                              d.txtPrefix.Text = "PN "
                              ' The confirmation raised by Next is answered Yes through Nested,
                              ' which passes the FrmSetPolicyRef form by.
                              Using Nested(f, Dialogs.Reply(DialogResult.Yes))
                                  d.nextButton.PerformClick()
                              End Using
                          End Sub)
            mf.SetPolicyRefToolStripMenuItem.PerformClick()
        End Using
        ' Leave is the second policy of the first group, giving PN 1.2, and Workplace Safety the
        ' first of the second group, giving PN 2.1.
        Assert.AreEqual("PN 1.2", Policy(mf, "Leave")("PolicyNo"))
        Assert.AreEqual("PN 2.1", Policy(mf, "Workplace Safety")("PolicyNo"))
        ' A new policy after such refs still gets one.
        GlobalINIInst.UseWizard = False
        Pick(mf, "Health and Safety")
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, AddNewPolicyWithBlank).policyNameTextBox.Text = "First Aid", "OK"))
            mf.AddNewPolicyToolStripMenuItem.PerformClick()
            ' The add raises exactly one message, and the new policy still gets PN0001 rather than
            ' a grouped ref.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Assert.AreEqual("PN0001", Policy(mf, "First Aid")("PolicyNo"))
    End Sub

    ''' <summary>The employee picker's answer: adds each name from the employee list, then OK.</summary>
    Private Shared Function ChooseEmployees(ByVal ParamArray names() As String) As Action(Of Form)
        Return Dialogs.Fill(Sub(f)
                                Dim d As ChooseEmployeeForm = DirectCast(f, ChooseEmployeeForm)
                                For Each name As String In names
                                    ' First picks the list item whose text is exactly the name,
                                    ' and Add moves it across; a name not in the list throws
                                    ' inside the answer.
                                    d.ListView2.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name).Selected = True
                                    d.addButton.PerformClick()
                                Next
                            End Sub, "OK")
    End Function

    <Test>
    Public Sub CreatedByApprovedByAndPolicyRefAreSavedFromTheInformationPanel()
        Dim mf As MainForm = StartSample()
        ' Bob Jones is written straight into the employee database as a second child of node 1, so
        ' that the picker lists him.
        BradanorCommData.EmpListDb.ExecuteNonQuery("INSERT INTO EmployeeTree (FirstName, LastName, Depth, NodeOrder, PNodeID, NodeType) VALUES ('Bob', 'Jones', 2, 2, 1, 'Employee')")
        Pick(mf, "Leave")
        ' The two answers match the two buttons in order: Created By gets Bob Jones, and Approved
        ' By gets Ann Smith and Bob Jones.
        Using New Dialogs(ChooseEmployees("Bob Jones"), ChooseEmployees("Ann Smith", "Bob Jones"))
            mf.creByEmpListButton.PerformClick()
            mf.appByEmpListButton.PerformClick()
        End Using
        ' The ref is typed between two focus changes, and the file is read only after the focus
        ' has left the box; the check expects HR-010 to be stored by then.
        mf.policyNoTextBox.Focus()
        mf.policyNoTextBox.Text = "HR-010"
        mf.policyTextBox.Focus()
        Dim r As DataRow = Policy(mf, "Leave")
        Assert.AreEqual("Bob Jones", r("CreatedBy"))
        ' Several approvers are stored as one string, joined by a comma and a space.
        Assert.AreEqual("Ann Smith, Bob Jones", r("ApprovedBy"))
        Assert.AreEqual("HR-010", r("PolicyNo"))
    End Sub

    <Test>
    Public Sub WhomToApplyFollowsTheCheckedGroups()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Leave")
        ' The same answer flips the root node's check each time it runs, so running it twice
        ' covers both directions.
        Dim toggle As Action(Of Form) = Dialogs.Fill(Sub(f)
                                                         Dim root As Node = DirectCast(f, SelectEmployeesForm).TreeControl1.Nodes(0)
                                                         root.Checked = Not root.Checked
                                                     End Sub, "OK")
        Using New Dialogs(toggle)
            mf.whomToApplyButton.PerformClick()
        End Using
        ' Leave starts applied to the whole organisation; the first flip unchecks the root, which
        ' leaves PolicyTreeID 5 with no employee rows and the panel's text empty.
        Assert.AreEqual(0, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = 5").Rows.Count)
        Assert.AreEqual("", mf.whomToApplyTextBox.Text)
        Using New Dialogs(toggle)
            mf.whomToApplyButton.PerformClick()
        End Using
        ' The second flip checks the root, EmployeeTreeID 1, again, and the panel shows Entire
        ' Organisation.
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = 5 AND EmployeeTreeID = 1").Rows.Count)
        Assert.AreEqual("Entire Organisation", mf.whomToApplyTextBox.Text)
    End Sub

    <Test>
    Public Sub CheckingTheOnlySubgroupChecksItsGroup()
        Dim mf As MainForm = StartSample()
        BradanorCommData.EmpListDb.ExecuteNonQuery("INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) VALUES ('Staff', 2, 2, 1, 'Group')")
        ' MAX(EmployeeTreeID) read right after the insert gives Staff's id, which is used as the
        ' parent of Sales and in the final query.
        Dim staff As Integer = CInt(BradanorCommData.EmpListDb.ExecuteReader("SELECT MAX(EmployeeTreeID) FROM EmployeeTree").Rows(0)(0))
        BradanorCommData.EmpListDb.ExecuteNonQuery("INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) VALUES ('Sales', 3, 1, " & staff & ", 'Group')")
        Pick(mf, "Leave")
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                           Dim tree As TreeControl = DirectCast(f, SelectEmployeesForm).TreeControl1
                                           ' The root is unchecked first so that only Sales is
                                           ' chosen; as Staff's only subgroup, it brings Staff in,
                                           ' and Staff's id is what the link table holds.
                                           tree.Nodes(0).Checked = False
                                           PM.FindNode(tree.Nodes, "Sales").Checked = True
                                       End Sub, "OK"))
            mf.whomToApplyButton.PerformClick()
        End Using
        Assert.AreEqual("Staff", mf.whomToApplyTextBox.Text)
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = 5 AND EmployeeTreeID = ?", staff).Rows.Count)
    End Sub

    <Test>
    Public Sub AssignToTagsLinksThePolicyToTheChosenTags()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Leave")
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                           Dim d As AssignToTagsForm = DirectCast(f, AssignToTagsForm)
                                           For Each name As String In {"QA", "Legislation"}
                                               d.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name).Selected = True
                                               d.addButton.PerformClick()
                                           Next
                                       End Sub, "OK"))
            mf.tagButton.PerformClick()
        End Using
        ' The panel lists tags in the order they were added, joined by a slash, while the query
        ' sorts by name; so the two checks see QA/Legislation and "Legislation, QA".
        Assert.AreEqual("QA/Legislation", mf.tagsTextBox.Text)
        Dim tags As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT TagName FROM PolicyTreeTags INNER JOIN Tags ON PolicyTreeTags.TagsID = Tags.TagsID WHERE PolicyTreeID = 5 ORDER BY TagName")
        Assert.AreEqual("Legislation, QA", String.Join(", ", tags.Rows.Cast(Of DataRow)().Select(Function(t) CStr(t(0)))))
    End Sub

    <Test>
    Public Sub AssignToTagsKeepsTheChoiceAcrossTheTagEditor()
        Dim mf As MainForm = StartSample()
        Pick(mf, "Leave")
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                           Dim d As AssignToTagsForm = DirectCast(f, AssignToTagsForm)
                                           d.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "QA").Selected = True
                                           d.addButton.PerformClick()
                                           ' The tag editor is opened from inside the tag dialog,
                                           ' left for 200 ms and closed with OK; QA, added before
                                           ' it opened, must still be the choice afterwards.
                                           Using Nested(f, Dialogs.Fill(Sub(g) Dialogs.Pump(200), "OK"))
                                               d.editTagsButton.PerformClick()
                                           End Using
                                       End Sub, "OK"))
            mf.tagButton.PerformClick()
        End Using
        Assert.AreEqual("QA", mf.tagsTextBox.Text)
    End Sub

    <Test>
    Public Sub ABlankOrTakenNameIsRefused()
        Dim mf As MainForm = StartSample()
        Dim seen As New List(Of String)
        Pick(mf, "Human Resources")
        Using New Dialogs(Sub(f)
                              Dim d As AddNewHeadingForm = DirectCast(f, AddNewHeadingForm)
                              ' Three spaces count as blank, and "leave" in lower case matches the
                              ' existing Leave, so the title check ignores case.
                              For Each name As String In {"   ", "leave"}
                                  d.headingNameTextBox.Text = name
                                  Using n As Dialogs = Nested(f, Dialogs.Reply(DialogResult.OK))
                                      d.btnOK.PerformClick()
                                      Dialogs.Pump(200)
                                      seen.AddRange(n.Seen)
                                  End Using
                              Next
                              d.btnCancel.PerformClick()
                          End Sub)
            mf.AddNewHeadingToolStripMenuItem.PerformClick()
        End Using
        Assert.That(String.Join(" | ", seen), Does.Contain("Please, type Heading name.").And.Contain("title already exists!"))
        ' Both refusals leave the sample's six PolicyTree rows as they were.
        Assert.AreEqual(6, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTree").Rows.Count)
        Pick(mf, "Leave")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK))
            mf.RenameThePolicyToolStripMenuItem1.PerformClick()
            ' Two spaces typed as the new name are refused with "Cannot be blank.", and both the
            ' node and its row keep the name Leave.
            mf.TreeControl1.Controls.OfType(Of TextBox)().Single().Text = "  "
            mf.TreeControl1.SelectedNode.EndEdit(False)
            Assert.That(d.Seen.Single(), Does.Contain("Cannot be blank."))
        End Using
        Assert.AreEqual("Leave", mf.TreeControl1.SelectedNode.Text)
        Assert.IsNotNull(Policy(mf, "Leave"))
    End Sub

    <Test>
    Public Sub PasteIsRefusedUnderTheRootAndInsideTheCutHeading()
        Dim mf As MainForm = StartSample()
        ' There are two OK answers, one for each refused paste.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK), Dialogs.Reply(DialogResult.OK))
            Pick(mf, "Leave")
            mf.CutToolStripMenuItem1.PerformClick()
            Pick(mf, "Health and Safety")
            ' Leave pasted before Health and Safety would sit directly under the root, which is
            ' refused.
            mf.BeforeToolStripMenuItem1.PerformClick()
            Pick(mf, "Human Resources")
            mf.CutToolStripMenuItem1.PerformClick()
            Pick(mf, "Code of Conduct")
            ' Human Resources pasted after its own child Code of Conduct would land inside the cut
            ' heading, which is refused as well.
            mf.AfterToolStripMenuItem1.PerformClick()
            Assert.AreEqual(2, d.Seen.Where(Function(m) m.Contains("Cannot be pasted in this location.")).Count(), String.Join(" | ", d.Seen))
        End Using
        ' Both nodes keep their parents, Leave under 2 and Human Resources under 1, and the order
        ' under Human Resources is unchanged.
        Assert.AreEqual(2, CInt(Policy(mf, "Leave")("PNodeID")))
        Assert.AreEqual(1, CInt(Policy(mf, "Human Resources")("PNodeID")))
        Assert.AreEqual("Code of Conduct, Leave", Shown(mf, "Human Resources"))
    End Sub
End Class
