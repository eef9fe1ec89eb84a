' Each test starts a handbook, clicks one of the main window's menu items for settings, help or
' activation, and answers the dialogs it opens. It then reads back what was stored: rows in the
' employee database, in the handbook file, or in the global settings database. Dialog answers are
' handed to a Dialogs scope before the click and are taken in order as the dialogs come. That
' scope must still be open when the click runs. After every test the TearDown calls Finish, so
' each test begins from its own new handbook.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>Employees, tags, styles, company and client details, a manual notification, the user guide and the activation re-check.</summary>
<TestFixture>
Public Class SettingsTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    <Test>
    Public Sub EditEmployeesAddsAnEmployeeAndStoresTheListInTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                                Dim e As EditEmployeesForm = DirectCast(f, EditEmployeesForm)
                                                e.TreeControl1.SelectedNode = e.TreeControl1.Nodes(0)
                                                e.addEmployeeButton.PerformClick()
                                                e.firstNameTextBox.Text = "Bob"
                                                e.lastNameTextBox.Text = "Jones"
                                                e.emailAddressTextBox.Text = "bob@acme.example"
                                                e.saveEmployeeButton.PerformClick()
                                            End Sub, "OK"))
            mf.EditEmployeesToolStripMenuItem.PerformClick()
        End Using
        ' The new employee is looked up in the live employee database by all three fields, so a
        ' save that dropped any one of them finds no row.
        Assert.AreEqual(1, BradanorCommData.EmpListDb.ExecuteReader("SELECT * FROM EmployeeTree WHERE FirstName = 'Bob' AND LastName = 'Jones' AND Email = 'bob@acme.example'").Rows.Count)
        ' The handbook keeps its own copy of the employee database file in
        ' EmployeeDatabase.DbFileBinary, and the file on disk is compared with that copy.
        Dim kpd() As Byte = File.ReadAllBytes(Path.Combine(mf.PMFile.EmployeeDbFilePath, mf.PMFile.EmployeeDbFileName))
        Dim kept() As Byte = CType(PM.Rows(mf.PMFile.PmFilePath, "SELECT DbFileBinary FROM EmployeeDatabase").Rows(0)(0), Byte())
        ' Only the first kpd.Length bytes of the copy are compared: for a 4096-byte file, bytes 0
        ' to 4095 of the copy must match, and anything after them is not checked.
        CollectionAssert.AreEqual(kpd, kept.Take(kpd.Length), "the employee database kept in the handbook")
    End Sub

    <Test>
    Public Sub EditTagsSavesANewTagThroughItsAdapter()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                                Dim t As EditTagsForm = DirectCast(f, EditTagsForm)
                                                t.addTagButton.PerformClick()
                                                t.tagNameTextBox.Text = "Safety"
                                                t.saveButton.PerformClick()
                                            End Sub, "OK"))
            mf.EditTagsToolStripMenuItem.PerformClick()
        End Using
        ' The tag is read back from the handbook file rather than from the form, so the test
        ' passes only once the save has reached the Tags table.
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM Tags WHERE TagName = 'Safety'").Rows.Count)
    End Sub

    <Test>
    Public Sub EditStylesSavesThePolicyAlignment()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Dim rightAligned As String = "SELECT * FROM FontSet WHERE Align = 'Right'"
        ' Counting the Right-aligned FontSet rows before the click keeps the check independent of
        ' what the global settings already hold: with 0 before, exactly 1 is expected after.
        Dim before As Integer = GlobalINIInst.GlobalINIDBInst.ExecuteReader(rightAligned).Rows.Count
        Using New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, EditCoverHeaderPolicyForm).policyRightToolStripButton.PerformClick(), "OK"))
            mf.EditStylesToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual(before + 1, GlobalINIInst.GlobalINIDBInst.ExecuteReader(rightAligned).Rows.Count)
    End Sub

    <Test>
    Public Sub CompanyDetailsAreSaved()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        ' The item's name says Consultant, but its caption reads Company Details..., which the
        ' test pins before using it.
        Assert.AreEqual("Company Details...", mf.ConsultantDetailsToolStripMenuItem.Text)
        Using New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, frmClientDetails).ClientCompNameTextBox.Text = "Acme Holdings", "OK"))
            mf.ConsultantDetailsToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("Acme Holdings", GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT BusiEntityName FROM CompanyDetails").Rows(0)(0))
    End Sub

    ''' <summary>In the shared-employee edition a new handbook asks for its client's details and keeps them.</summary>
    <Test>
    Public Sub ANewHandbookOfTheSharedEmployeeEditionKeepsItsClientDetails()
        ' The shipped settings file is encrypted, so it is decrypted to a temporary plain copy,
        ' its Edition line is rewritten with a multiline regex, and the result is encrypted again
        ' beside the exe under a new name.
        Dim plain As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        Dim edition As String = Path.Combine(Application.StartupPath, "PSettings.WithSharedEmployee.ini")
        clsCommonMod.DecryptFile(Path.Combine(Application.StartupPath, PSettingsINIFileName), plain)
        File.WriteAllText(plain, Text.RegularExpressions.Regex.Replace(File.ReadAllText(plain), "(?m)^Edition=.*$", "Edition=WithSharedEmployee"))
        clsCommonMod.EncryptFile(plain, edition)
        ' Pointing PSettingsINIFileName at the new file makes the start read this edition; the
        ' Finally block sets the name back and deletes both files, so later tests read the normal
        ' settings.
        PSettingsINIFileName = Path.GetFileName(edition)
        Try
            ' The answers run in the order the dialogs come: company details, the user guide
            ' closed, the new handbook's name, the client's details, then the first employee.
            Dim mf As MainForm = PM.Start(PM.CompanyDetails(), AddressOf PM.CloseUserGuide, PM.NewHandbook("Client Handbook"), PM.CompanyDetails("Client Co"), PM.FirstEmployee())
            ' The handbook is only set some time after the start returns, so the test pumps for up
            ' to 20 seconds until PMFile is there.
            PM.PumpUntil(Function() mf.PMFile IsNot Nothing, 20000)
            ' Index 3 is the fourth dialog seen, matching the fourth answer above: the client
            ' details come after the new handbook's name.
            Assert.That(PM.Seen(3), Does.StartWith("Client Company Details"))
            Assert.AreEqual("Client Co", PM.Rows(mf.PMFile.PmFilePath, "SELECT BusiEntityName FROM ClientDetails").Rows(0)(0))
            ' The client's name goes to the handbook's ClientDetails table, while the company
            ' details in the global settings keep Acme Pty Ltd.
            Assert.AreEqual("Acme Pty Ltd", GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT BusiEntityName FROM CompanyDetails").Rows(0)(0))
        Finally
            PSettingsINIFileName = "PSettings.ini"
            File.Delete(edition)
            File.Delete(plain)
        End Try
    End Sub

    <Test>
    Public Sub NotificationGeneralRecordsWhoAgreedToWhichPolicy()
        ' True asks for the sample template, so the handbook has the Leave policy that the wizard
        ' picks below.
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                                Dim n As NotificationGeneralForm = DirectCast(f, NotificationGeneralForm)
                                                n.nextButton.PerformClick()
                                                ' Leave is looked up two levels down, among the
                                                ' children of the first root's first child; First
                                                ' throws if it is not there.
                                                n.TreeControl1.Nodes(0).Nodes(0).Nodes.Cast(Of Node)().First(Function(x) x.Text = "Leave").Checked = True
                                                n.nextButton.PerformClick()
                                                ' Every node of the second tree is checked, which
                                                ' here brings in Ann Smith, the name asserted below.
                                                For Each x As Node In n.TreeControl2.Nodes
                                                    x.Checked = True
                                                Next
                                                n.nextButton.PerformClick()
                                                ' RadioButton1 is the choice that the last assertion
                                                ' reads back as Confirmation 2, the value recorded
                                                ' as agreed.
                                                n.RadioButton1.Checked = True
                                                n.nextButton.PerformClick()
                                                n.whereTextBox.Text = "Staff room"
                                            End Sub, "Save"))
            mf.NotificationGeneralToolStripMenuItem.PerformClick()
        End Using
        ' One SentEmail row holds the notice with its place, and the two linked tables hold the
        ' one employee and the one policy it named.
        Dim sent As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM SentEmail")
        Assert.AreEqual(1, sent.Rows.Count)
        Assert.AreEqual("Staff room", sent.Rows(0)("aWhere"))
        Assert.AreEqual("Ann Smith", PM.Rows(mf.PMFile.PmFilePath, "SELECT EmailedName FROM SentEmailEmployeeTree").Rows(0)(0))
        Assert.AreEqual("Leave", PM.Rows(mf.PMFile.PmFilePath, "SELECT EmailedPolicyName FROM SentEmailPolicyTree").Rows(0)(0))
        Assert.AreEqual(2, CInt(PM.Rows(mf.PMFile.PmFilePath, "SELECT Confirmation FROM EmployeeTreePolicyTree").Rows(0)(0)), "agreed")
    End Sub

    <Test>
    Public Sub TheUserGuideShowsTheQuickStartGuide()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Dim page As String = Nothing, shown As String = Nothing
        Using New Dialogs(Sub(f)
                              ' The page's path is in the private field _htmPath and is read by
                              ' reflection while the dialog is still open, because the page is
                              ' deleted once the guide closes, as the last assertion checks.
                              page = CStr(GetType(frmUserGuide).GetField("_htmPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                              shown = File.ReadAllText(page)
                              Dialogs.Click(f, "OK")
                          End Sub)
            mf.UserGuideToolStripMenuItem.PerformClick()
        End Using
        Dim guide As String = Path.Combine(Application.StartupPath, ProdQGuide)
        Assert.IsTrue(File.Exists(guide), "the quick-start guide ships beside the exe")
        Assert.That(shown, Does.Contain("<EMBED SRC=""" & guide & """"))
        Assert.IsFalse(File.Exists(page), "the page goes when the guide closes")
    End Sub

    ''' <summary>Help › Help hands the shipped help file to the system to open; while the test runs, the
    ''' file is a script that notes the path it was started by (PM.NotingScript).</summary>
    <Test>
    Public Sub HelpOpensTheHelpFile()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        ' The shipped help file is moved aside into Root so NotingScript can put its script at the
        ' same path; the Finally block deletes that script and moves the shipped file back, even
        ' when an assertion fails.
        Dim help As String = Path.Combine(Application.StartupPath, ProdHelpFile), kept As String = Path.Combine(PM.Root, ProdHelpFile)
        Assert.IsTrue(File.Exists(help), "the help file ships beside the exe")
        File.Move(help, kept)
        Try
            Dim noted As String = PM.NotingScript(help)
            mf.helpPdfToolStripMenuItem.PerformClick()
            ' The help file is opened outside this process, so the test waits up to 5 seconds for
            ' the note to appear before reading the path written in it.
            PM.PumpUntil(Function() File.Exists(noted), 5000)
            Assert.AreEqual(help, File.ReadAllText(noted))
        Finally
            File.Delete(help)
            File.Move(kept, help)
        End Try
    End Sub

    <Test>
    Public Sub ProductActivationRunsTheCheckWhichRefuses()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Using d As New Dialogs()
            mf.ProductActivationToolStripMenuItem.PerformClick()
            ' The menu item only queues the check on Timer5, and this assertion sees the timer on
            ' before any pumping.
            Assert.IsTrue(mf.Timer5.Enabled, "the check is queued")
            ' Timer5 going off is the sign that the check ran; the extra 300 ms pump lets any
            ' message raised after that reach the dialog scope before Seen is read.
            PM.PumpUntil(Function() Not mf.Timer5.Enabled, 5000)
            Dialogs.Pump(300)
            Assert.IsFalse(mf.Timer5.Enabled, "the check ran")
            Assert.IsEmpty(d.Seen, "no message")
        End Using
        ' After the refusal Timer4 stays off and the main window is not disposed, so the program
        ' goes on running.
        Assert.IsFalse(mf.Timer4.Enabled, "no second check follows a refusal")
        Assert.IsFalse(mf.IsDisposed)
    End Sub
End Class
