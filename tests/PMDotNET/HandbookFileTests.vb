' Exercises handbook file handling through the main form: opening through the New/Open dialog,
' converting an old-format file, restoring or replacing the employee database, exit and save
' prompts, Save As, and the policy log. Helper functions build the answers for the New/Open dialog
' and the employee-database chooser, and the test passes them to a Dialogs scope in the order the
' forms are expected to appear. OpenSamplePolicy must come before TypeText or
' SaveAnEditWithVersionControl, because they edit policy 4, which it opens and makes editable.
' PolicyDocument and RecentFiles read back state from the handbook file and from the decrypted
' settings file.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>Opening, converting, saving and closing handbooks, the employee database, the policy log.</summary>
<TestFixture>
Public Class HandbookFileTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>Open › Other Files binds the existing employee database; Open › Recent reopens the first handbook.</summary>
    <Test>
    Public Sub OpenKeepsTheRecentFilesAndBindsTheEmployeeDatabase()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' Both values are captured before opening another file, so the test can later prove that
        ' the employee database is kept and that the first handbook reopens.
        Dim first As String = mf.PMFile.PmFilePath, empDb As String = mf.PMFile.EmployeeDbFileName
        Dim other As String = Path.Combine(PM.Root, "Other.pm")
        ' The other handbook is a copy of the shipped sample template, so its root node is "Sample
        ' Manual".
        File.Copy(Path.Combine(Application.StartupPath, "PM Template", "Sample Manual.pm"), other)
        ' Two answers in order: pick the file, then keep the existing employee database.
        Using d As New Dialogs(OtherFile(other), UseExistingEmployeeDatabase())
            mf.OpenToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual(other, mf.PMFile.PmFilePath)
        Assert.AreEqual("Sample Manual", mf.TreeControl1.Nodes(0).Text)
        Assert.AreEqual(empDb, mf.PMFile.EmployeeDbFileName)
        ' The recent list puts the latest file first.
        CollectionAssert.AreEqual({other, first}, RecentFiles())

        Using d As New Dialogs(RecentFile(first))
            mf.OpenToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("Staff Handbook", mf.TreeControl1.Nodes(0).Text)
        ' Reopening the first handbook moves it back to the top of the list.
        CollectionAssert.AreEqual({first, other}, RecentFiles())
    End Sub

    ''' <summary>A handbook of the old format goes through the conversion wizard into a new file, which opens.</summary>
    <Test>
    Public Sub ALegacyHandbookIsConvertedAndOpened()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Dim legacy As String = Path.Combine(PM.Root, "Old.pm"), converted As String = Path.Combine(PM.Root, "Converted.WFP")
        Dim rtf As String = "{\rtf1 Wear your badge.\par }"
        ' A zero-byte file, given the old format's tables by the next statements.
        File.WriteAllBytes(legacy, {})
        PM.Rows(legacy, "CREATE TABLE StatusMap (Status INTEGER)")
        PM.Rows(legacy, "CREATE TABLE Procedures (RecordID INTEGER, ChildOf INTEGER, [Procedure] TEXT, [Level] INTEGER, CreatedDate DATETIME, ModifiedDate DATETIME, " &
            "CreatedBy TEXT, ModifiedBy TEXT, ApprovedBy TEXT, Status INTEGER, Description BLOB, Purpose BLOB, Scope BLOB, Document BLOB)")
        ' Three rows chained by ChildOf: 1 is the root, 2 hangs under it, and 3 under 2 carries an
        ' RTF body stored as UTF-16 bytes.
        For Each row As Object() In {New Object() {1, 0, "Old Handbook", 1, DBNull.Value}, New Object() {2, 1, "Staff", 2, DBNull.Value}, New Object() {3, 2, "Badges", 3, Text.Encoding.Unicode.GetBytes(rtf)}}
            PM.Rows(legacy, "INSERT INTO Procedures (RecordID, ChildOf, [Procedure], [Level], Status, Document) VALUES (?, ?, ?, ?, 0, ?)", row)
        Next
        Dim wizard As Action(Of Form) = Sub(f)
                                            Dim w As PmDbConvWizardForm = DirectCast(f, PmDbConvWizardForm)
                                            ' The first Next leaves the welcome page; the save
                                            ' dialog's folder is then set before Browse opens it.
                                            w.nextButton.PerformClick()
                                            w.SaveFileDialog1.InitialDirectory = PM.Root
                                            ' A nested scope answers the save dialog that Browse
                                            ' opens with the target path; it ends before the
                                            ' wizard closes.
                                            Using inner As New Dialogs(Dialogs.PickFile(converted))
                                                w.browseButton.PerformClick()
                                                w.nextButton.PerformClick()
                                                w.nextButton.PerformClick()
                                                ' Conversion can take a while, so messages are
                                                ' pumped for up to 20000 ms until the welcome label
                                                ' reads the completion text.
                                                PM.PumpUntil(Function() w.WelcomeLabel.Text = "Conversion Completed", 20000)
                                                Assert.AreEqual("Converted successfully.", w.Label5.Text, String.Join(" | ", inner.Seen))
                                            End Using
                                            ' Cancel closes the finished wizard, and opening then
                                            ' carries on with the converted file.
                                            w.cancelButton.PerformClick()
                                        End Sub
        ' Three answers in the order the forms appear: the New/Open dialog, the wizard, then the
        ' employee-database chooser.
        Using d As New Dialogs(OtherFile(legacy), wizard, UseExistingEmployeeDatabase())
            mf.OpenToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual(converted, mf.PMFile.PmFilePath)
        ' Ordered by depth, the rows come out root, heading, policy, and each row carries its
        ' parent's name and its stored document.
        Dim rows As DataTable = PM.Rows(converted, "SELECT t.PolicyName, t.PolicyNo, t.NodeType, p.PolicyName AS Parent, x.Document FROM (PolicyTree t LEFT JOIN PolicyTree p ON t.PNodeID = p.PolicyTreeID) LEFT JOIN PolicyText x ON x.PolicyTreeID = t.PolicyTreeID ORDER BY t.Depth")
        Assert.AreEqual(3, rows.Rows.Count)
        ' The policy gets the first number PN0001 and type Policy, and its document comes back
        ' exactly as the original RTF string.
        Assert.AreEqual({"Badges", "PN0001", "Policy", "Staff", rtf}, rows.Rows(2).ItemArray)
        Assert.AreEqual("Old Handbook", rows.Rows(1)("Parent"))
        Assert.AreEqual("Badges", mf.TreeControl1.Nodes(0).Nodes(0).Nodes(0).Text)
        CollectionAssert.Contains(RecentFiles(), converted)
    End Sub

    ''' <summary>A handbook whose employee database has gone restores it from the copy it holds.</summary>
    <Test>
    Public Sub AMissingEmployeeDatabaseIsRestoredFromTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        ' The employee database's full path, rebuilt from its folder and file name.
        Dim empDb As String = Path.Combine(mf.PMFile.EmployeeDbFilePath, mf.PMFile.EmployeeDbFileName)
        File.Delete(empDb)
        Using d As New Dialogs(RecentFile(mf.PMFile.PmFilePath))
            mf.OpenToolStripMenuItem.PerformClick()
            ' One form only, the New/Open dialog, so the restore from the handbook's copy happens
            ' without asking.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        ' A sample employee found by e-mail shows that the restored file holds the handbook's
        ' copy.
        Dim employees As DataTable = PM.Rows(empDb, "SELECT * FROM EmployeeTree WHERE Email = ?", "ann@acme.example")
        Assert.AreEqual(1, employees.Rows.Count)
        ' TmpPanel hidden is how the test tells that a handbook is open.
        Assert.IsFalse(mf.TmpPanel.Visible, "the handbook is open")
    End Sub

    ''' <summary>An employee database older than the handbook's copy is backed up and replaced by that copy when the user agrees.</summary>
    <Test>
    Public Sub AnOlderEmployeeDatabaseIsBackedUpAndReplacedByTheHandbooksCopy()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Dim folder As String = mf.PMFile.EmployeeDbFilePath, name As String = mf.PMFile.EmployeeDbFileName
        File.WriteAllText(Path.Combine(folder, name), "old")
        ' A last-write time far in the past makes the file on disk look older than the copy held
        ' inside the handbook.
        File.SetLastWriteTime(Path.Combine(folder, name), New Date(2001, 1, 1))
        Using d As New Dialogs(RecentFile(mf.PMFile.PmFilePath), Dialogs.Reply(DialogResult.Yes))
            mf.OpenToolStripMenuItem.PerformClick()
            ' The second form seen is the prompt about the older file, and it is answered Yes.
            Assert.That(d.Seen(1), Does.Contain("is older than the backup copy"))
        End Using
        ' The backup is the file name without its extension plus _bak.kpd_bak, in a BackUp
        ' subfolder, and it keeps the overwritten "old" contents.
        Assert.AreEqual("old", File.ReadAllText(Path.Combine(folder, "BackUp", Path.GetFileNameWithoutExtension(name) & "_bak.kpd_bak")))
        Assert.AreEqual(1, PM.Rows(Path.Combine(folder, name), "SELECT * FROM EmployeeTree WHERE LastName = ?", "Smith").Rows.Count)
    End Sub

    ''' <summary>Exit asks to save the edited policy; Cancel keeps the window, No closes it unsaved.</summary>
    <Test>
    Public Sub ExitOffersToSaveTheEditedPolicy()
        Dim mf As MainForm = OpenSamplePolicy()
        TypeText(mf, "Unsaved line.")
        ' Cancel on the save prompt must abort the exit.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Cancel))
            mf.ExitToolStripMenuItem.PerformClick()
            Assert.That(d.Seen(0), Does.Contain("save these changes"))
        End Using
        Assert.IsTrue(mf.Visible AndAlso Not mf.IsDisposed, "Cancel keeps the window")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.No))
            mf.ExitToolStripMenuItem.PerformClick()
        End Using
        Assert.IsFalse(mf.Visible, "No closes the window")
        ' Answering No leaves the stored document without the typed line.
        Assert.That(PolicyDocument(mf), Does.Not.Contain("Unsaved line."))
    End Sub

    ''' <summary>With version control on, Save writes the policy's text and name, raises its version and logs a snapshot.</summary>
    <Test>
    Public Sub SaveWritesThePolicyRaisesItsVersionAndLogsIt()
        Dim mf As MainForm = OpenSamplePolicy()
        SaveAnEditWithVersionControl(mf)
        Dim row As DataRow = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyTree WHERE PolicyTreeID = ?", 4).Rows(0)
        Assert.AreEqual("Code of Conduct and Ethics", row("PolicyName"))
        ' The four version parts joined with dots; this save's prompt did not ask for a major
        ' change, so only the last part rises, from 0 to 1.
        Assert.AreEqual("1.0.0.1", String.Join(".", row("PolicyMajor"), row("PolicyMinor"), row("PolicyBuild"), row("PolicyRevision")))
        Assert.That(PolicyDocument(mf), Does.Contain("3. Keep a copy."))
        Assert.AreEqual("Code of Conduct and Ethics", mf.TreeControl1.Nodes(0).Nodes(0).Nodes(0).Text)
        ' Each saved version is logged as an RTF file under the handbook's database GUID, then the
        ' policy id, then the version string.
        Dim log As String = Path.Combine(CommonAppDataProductDir, "Data", "PolicyLog", mf.PMFile.DatabaseGuid, "4", "1.0.0.1.rtf")
        Assert.That(File.ReadAllText(log), Does.Contain("3. Keep a copy."))
        ' Opened again and saved unchanged three times, the policy keeps its paragraphs.
        Dim documents As New List(Of String)
        For i As Integer = 1 To 3
            ' Selecting a sibling and then the policy again reloads it from the handbook file.
            mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0).Nodes(0).Nodes(1)
            Dialogs.Pump(200)
            mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0).Nodes(0).Nodes(0)
            Dialogs.Pump(200)
            ' Marks the editor as modified so that Save runs even though nothing changed.
            mf.Tern1.TerSetModify(True)
            ' Two Yes answers are queued for the prompts a forced save may raise; any left unused
            ' are ignored.
            Using New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.Yes))
                mf.SaveToolStripMenuItem.PerformClick()
            End Using
            PM.PumpUntil(Function() Not mf.Tern1.TerIsModified, 5000)
            documents.Add(PolicyDocument(mf))
        Next
        ' Exactly one distinct document means repeated saves left the stored text unchanged.
        Assert.AreEqual(1, documents.Distinct().Count(), String.Join(" | ", documents))
    End Sub

    ''' <summary>Save As copies the handbook, with the open policy's unsaved edit once the user saves it, and goes on in the copy.</summary>
    <Test>
    Public Sub SaveAsCopiesTheHandbookAndOpensTheCopy()
        Dim mf As MainForm = OpenSamplePolicy()
        TypeText(mf, "Unsaved line.")
        Dim copy As String = Path.Combine(PM.Root, "Copy.pm")
        ' Mono's file dialog would start in the desktop folder, which this machine lacks.
        mf.SaveFileDialog1.InitialDirectory = PM.Root
        Using d As New Dialogs(Dialogs.PickFile(copy), Dialogs.Reply(DialogResult.Yes))
            mf.SaveAsToolStripMenuItem.PerformClick()
            ' The save prompt may not be the first form seen, so all seen texts are searched.
            Assert.That(String.Join(" | ", d.Seen), Does.Contain("save these changes"))
        End Using
        Assert.AreEqual(copy, mf.PMFile.PmFilePath)
        Assert.That(mf.Text, Does.Contain(copy))
        ' Six rows: the root, two headings and three policies of the sample template.
        Assert.AreEqual(6, PM.Rows(copy, "SELECT * FROM PolicyTree").Rows.Count)
        ' PolicyDocument now reads the copy, so the unsaved line went into the copy.
        Assert.That(PolicyDocument(mf), Does.Contain("Unsaved line."))
    End Sub

    ''' <summary>The policy log lists the saved versions, and a version shows its text.</summary>
    <Test>
    Public Sub PolicyLogListsTheVersionsAndShowsOne()
        Dim mf As MainForm = OpenSamplePolicy()
        SaveAnEditWithVersionControl(mf)
        Dim versions As New List(Of String), shown As String = Nothing
        Using d As New Dialogs(Sub(f)
                                   Dim lf As PolicyLogForm = DirectCast(f, PolicyLogForm)
                                   ' The policy is selected in the log form's own tree, and that
                                   ' fills the version tree.
                                   lf.TreeControl1.SelectedNode = lf.TreeControl1.Nodes(0).Nodes(0).Nodes(0)
                                   Dim logRoot As Node = lf.TreeControl2.Nodes(0)
                                   versions.AddRange(logRoot.Nodes.Cast(Of Node).Select(Function(n) n.Text))
                                   lf.TreeControl2.SelectedNode = logRoot.Nodes.Cast(Of Node).First(Function(n) n.Text = "1.0.0.1")
                                   ' Reads the text from the first editor control found on the log
                                   ' form.
                                   shown = Dialogs.Find(Of SubSystems.TE.Tern)(lf, Function(t) True).Data
                                   lf.closeButton.PerformClick()
                               End Sub)
            mf.PolicyLogToolStripMenuItem.PerformClick()
        End Using
        ' The order is ignored; the list holds the version from when version control was turned on
        ' and the saved one.
        CollectionAssert.AreEquivalent({"1.0.0.0", "1.0.0.1"}, versions)
        Assert.That(shown, Does.Contain("3. Keep a copy."))
    End Sub

    ' A new handbook from the sample template, its tree shown through the sidebar, its first policy
    ' (Code of Conduct, id 4) open and given an editable status.
    Private Function OpenSamplePolicy() As MainForm
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The side bar button is found by its Tag, not by its control name.
        Dialogs.Find(Of ButtonWithStyle)(mf, Function(b) "Policy Tree".Equals(b.Tag)).PerformClick()
        mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0).Nodes(0).Nodes(0)
        Dialogs.Pump(200)
        ' Later helpers, such as PolicyDocument, rely on this policy having id 4.
        Assert.AreEqual(4, mf.PolicyTree.CurPolicyTreeId)
        mf.statusComboBox.SelectedIndex = 1
        ' The close handler is called directly, which applies status index 1 the way a closing
        ' drop-down would.
        PM.CallPrivate(mf.statusComboBox, "OnDropDownClosed", EventArgs.Empty)
        Return mf
    End Function

    ' Tools › Version Control › On, then a new line and a new name for the open policy, saved.
    Private Sub SaveAnEditWithVersionControl(ByVal mf As MainForm)
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, PolicyVersioningForm).RadioButton1.Checked = True, "OK"))
            mf.PolicyVersionControlToolStripMenuItem.PerformClick()
        End Using
        TypeText(mf, "3. Keep a copy.")
        ' Renaming through the title box is saved together with the text.
        mf.policyTextBox.Text = "Code of Conduct and Ethics"
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.SaveToolStripMenuItem.PerformClick()
            ' One prompt only, answered Yes.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        ' The saved policy opens again.
        PM.PumpUntil(Function() Not mf.Tern1.TerIsModified, 5000)
    End Sub

    ' Types a paragraph at the end of the policy in the editor.
    Private Sub TypeText(ByVal mf As MainForm, ByVal text As String)
        ' The text is appended with a line break so it stands as its own paragraph.
        mf.Tern1.SetTerCursorPos(-1, 0, True)
        mf.Tern1.InsertTerText(text & vbCrLf, True)
    End Sub

    Private Function PolicyDocument(ByVal mf As MainForm) As String
        ' Always reads policy 4, the one that OpenSamplePolicy opens.
        Return CStr(PM.Rows(mf.PMFile.PmFilePath, "SELECT Document FROM PolicyText WHERE PolicyTreeID = ?", 4).Rows(0)(0))
    End Function

    ' The New/Open dialog's Open tab: "Other Files..." and the file dialog answered with the path.
    Private Function OtherFile(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim d As frmNewOpen = DirectCast(f, frmNewOpen)
                   ' The first item of the recent list is the entry that leads to the file dialog.
                   d.TabControl1.SelectedTab = d.RecentTabPage
                   d.RecentListView.Items(0).Selected = True
                   ' The nested scope answers the file dialog that OK opens, and it ends once the
                   ' dialog has returned.
                   Using inner As New Dialogs(Dialogs.PickFile(file))
                       Dialogs.Click(d, "OK")
                   End Using
               End Sub
    End Function

    ' The New/Open dialog's Open tab: the recent file with that path.
    Private Function RecentFile(ByVal file As String) As Action(Of Form)
        Return Dialogs.Fill(Sub(f)
                                Dim d As frmNewOpen = DirectCast(f, frmNewOpen)
                                d.TabControl1.SelectedTab = d.RecentTabPage
                                ' Items are matched by the path held in each item's Tag; First
                                ' fails the test if the path is missing.
                                d.RecentListView.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = file).Selected = True
                            End Sub, "OK")
    End Function

    Private Function UseExistingEmployeeDatabase() As Action(Of Form)
        ' RadioButton2 keeps the employee database already in use.
        Return Dialogs.Fill(Sub(f) DirectCast(f, ChooseEmployeeDatabaseForm).RadioButton2.Checked = True, "OK")
    End Function

    ' The recent files, read from the encrypted settings through the program's own decryption.
    Private Function RecentFiles() As List(Of String)
        Dim plain As String = Path.Combine(PM.Root, "settings.ini")
        ' The settings file is encrypted, so it is first decrypted into a plain copy under the
        ' test root, and the assertion requires success.
        Assert.IsTrue(clsCommonMod.DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), plain))
        ' Keys "File 1" to "File 5" are read in order, and empty defaults are dropped, so at most
        ' five paths come back.
        Return Enumerable.Range(1, 5).Select(Function(i) INIAcc.INIRead(plain, "Recent Files", "File " & i, "")).Where(Function(s) s <> "").ToList()
    End Function
End Class
