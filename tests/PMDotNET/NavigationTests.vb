' Checks the sample handbook's ways of moving around: title and full-text search, search and
' replace, the arrange-by groupings, the side bar buttons and the Home page. Side clicks a side
' bar button found by its Tag and pumps messages, and Shown and Arranged flatten the top level of
' the policy tree or the grouping tree into "a, b" strings that the tests compare. Arranged picks
' a choice by opening and closing the drop-down around setting the index, the same way a user's
' pick would be made.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>Search, search and replace, arrange by, the side bar and the Home page, on the sample handbook.</summary>
<TestFixture>
Public Class NavigationTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>A new handbook from the sample template: Code of Conduct and Leave under Human Resources, Workplace Safety under Health and Safety.</summary>
    Private Shared Function StartSample() As MainForm
        Return PM.StartWithNewHandbook("Staff Handbook", True)
    End Function

    ''' <summary>Clicks the side bar button with that tag.</summary>
    Private Shared Sub Side(ByVal mf As MainForm, ByVal tag As String)
        ' Buttons are matched by Tag, so tests name the caption-like tag and not the control name.
        Dialogs.Find(Of ButtonWithStyle)(mf, Function(b) tag.Equals(b.Tag)).PerformClick()
        Dialogs.Pump(100)
    End Sub

    ''' <summary>The policy tree's top-level nodes, "a, b".</summary>
    Private Shared Function Shown(ByVal mf As MainForm) As String
        ' While results are shown, they replace the handbook root at the top level of the tree.
        Return String.Join(", ", mf.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
    End Function

    <Test>
    Public Sub SearchFindsPoliciesByTitleOrByFullText()
        Dim mf As MainForm = StartSample()
        Side(mf, "Search")
        Assert.IsFalse(mf.SplitContainer4.Panel1Collapsed, "the search panel is open")
        ' Lower-case "leave" finds the policy titled "Leave", so the title search ignores case.
        mf.searchWordTextBox.Text = "leave"
        mf.searchButton.PerformClick()
        Assert.AreEqual("Leave", Shown(mf))
        ' Scope 1 searches the policy text instead of the titles.
        mf.searchScopeComboBox.SelectedIndex = 1
        mf.searchWordTextBox.Text = "hazards"
        mf.searchButton.PerformClick()
        Assert.AreEqual("Workplace Safety", Shown(mf))
        ' This button clears the search: the full tree returns and the panel collapses.
        mf.ButtonWithStyle1.PerformClick()
        Assert.AreEqual("Staff Handbook", Shown(mf))
        Assert.IsTrue(mf.SplitContainer4.Panel1Collapsed, "the search panel is closed")
    End Sub

    <Test>
    Public Sub ReplaceChangesTheWordInEachFoundPolicy()
        Dim mf As MainForm = StartSample()
        Side(mf, "Search")
        mf.searchScopeComboBox.SelectedIndex = 1
        mf.searchWordTextBox.Text = "hazards"
        ' The replacement box is the first text box found on the form.
        Using New Dialogs(Dialogs.Fill(Sub(f) Dialogs.Find(Of TextBox)(f, Function(t) True).Text = "risks", "OK"))
            mf.btnReplace.PerformClick()
        End Using
        ' Id 6 is Workplace Safety, the policy whose text held the word.
        Dim doc As String = CStr(PM.Rows(mf.PMFile.PmFilePath, "SELECT Document FROM PolicyText WHERE PolicyTreeID = 6").Rows(0)(0))
        Assert.That(doc, Does.Contain("Report risks and incidents"))
        Assert.That(doc, Does.Not.Contain("hazards"))
    End Sub

    ''' <summary>Arranged by whom to apply, by tags (a placeholder while none is assigned) or by author, each group lists its own policies.</summary>
    <Test>
    Public Sub ArrangeByGroupsThePoliciesByWhomToApplyTagsAndAuthor()
        Dim mf As MainForm = StartSample()
        ' Leave (id 5) is written by Bob Jones and no longer applies to the employee list's top group, All.
        PM.Rows(mf.PMFile.PmFilePath, "DELETE FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = ?", 5)
        PM.Rows(mf.PMFile.PmFilePath, "UPDATE PolicyTree SET CreatedBy = ? WHERE PolicyTreeID = 5", "Bob Jones")
        Side(mf, "Arrange By")
        ' Index 2 is arranging by tags; with none assigned, only the placeholder node appears.
        Assert.AreEqual("No tag is assigned...", Arranged(mf, 2))
        ' Index 1 is arranging by whom to apply; the only group is All.
        Assert.AreEqual("All", Arranged(mf, 1))
        mf.TreeControl3.SelectedNode = mf.TreeControl3.Nodes(0)
        ' Leave is missing because its link to All was deleted above.
        Assert.AreEqual("Code of Conduct, Workplace Safety", Shown(mf))
        ' Index 3 is arranging by author, one group for each distinct creator.
        Assert.AreEqual("Ann Smith, Bob Jones", Arranged(mf, 3))
        mf.TreeControl3.SelectedNode = mf.TreeControl3.Nodes(0)
        Assert.AreEqual("Code of Conduct, Workplace Safety", Shown(mf))
        mf.TreeControl3.SelectedNode = mf.TreeControl3.Nodes(1)
        ' The second author's group holds only the policy whose author was changed.
        Assert.AreEqual("Leave", Shown(mf))
    End Sub

    ''' <summary>The arrange-by list's choice at that index, and the groups it gives, "a, b".</summary>
    Private Shared Function Arranged(ByVal mf As MainForm, ByVal index As Integer) As String
        mf.arrangeByComboBox.DroppedDown = True
        ' The index is set while the list is open, so closing it applies the choice as a user's
        ' pick would.
        mf.arrangeByComboBox.SelectedIndex = index
        mf.arrangeByComboBox.DroppedDown = False
        Dialogs.Pump(100)
        Return String.Join(", ", mf.TreeControl3.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
    End Function

    <Test>
    Public Sub SideBarAndHomeButtonsReachTheirViews()
        Dim mf As MainForm = StartSample()
        mf.quickStartToolStripButton.PerformClick()
        Assert.AreEqual(0, mf.TabControl1.SelectedIndex, "the Home page")
        PM.CallPrivate(mf.policyTreePictureBox, "OnClick", EventArgs.Empty)
        Assert.AreEqual(1, mf.TabControl1.SelectedIndex, "the handbook")
        Side(mf, "Resource 1")
        Assert.AreEqual(2, mf.TabControl1.SelectedIndex, "the resource library")
        Side(mf, "Policy Tree")
        Assert.AreEqual(1, mf.TabControl1.SelectedIndex, "the handbook")
        Dim opened As New List(Of String)
        Dim note As Action(Of Form) = Sub(f)
                                          opened.Add(f.GetType().Name)
                                          f.DialogResult = DialogResult.Cancel
                                      End Sub
        ' Twenty copies of the same answer are more than the fourteen forms expected; each form is
        ' recorded and closed with Cancel.
        Using New Dialogs(Enumerable.Repeat(note, 20).ToArray())
            ' Some tags open a form of another name: Reports opens the compile form, Options opens
            ' frmClientDetails, and Edit Styles opens EditCoverHeaderPolicyForm.
            For Each tag As String In {"Compile Handbook", "Reconfigure Handbook", "Reports", "Policy Version Control", "Policy Log", "Edit Employees", "Options", "Terminology", "Edit Tags", "Edit Styles"}
                Side(mf, tag)
            Next
            For Each picture As PictureBox In {mf.newOpenPictureBox, mf.reportsPictureBox, mf.programOptionsPictureBox, mf.terminologyPictureBox}
                ' OnClick is protected, so it is called on each picture box to act as a click.
                PM.CallPrivate(picture, "OnClick", EventArgs.Empty)
                Dialogs.Pump(100)
            Next
        End Using
        ' The first ten names come from the side bar, in the order of the tags above; the last
        ' four come from the picture boxes.
        Assert.AreEqual("CompileHandbookForm, ReconfigureHandbookForm, CompileHandbookForm, PolicyVersioningForm, PolicyLogForm, EditEmployeesForm, frmClientDetails, EditTerminologyForm, EditTagsForm, EditCoverHeaderPolicyForm, " &
                        "frmNewOpen, CompileHandbookForm, ReconfigureHandbookForm, EditTerminologyForm", String.Join(", ", opened))
    End Sub
End Class
