' Drives the main form's menu commands end to end and checks what each one leaves behind: rows in
' the handbook file or the global settings database, menu texts, and the policy tree. Each test
' builds a fresh handbook, queues one answer per expected modal form in a Dialogs scope, clicks
' the menu item, and then asserts on stored data once the scope closes. EditablePolicy and
' Hyperlink are shared setup pieces; EditablePolicy must run before any test types into the policy
' editor, because the editor stays read-only until a policy is open with an editable status.
' TearDown resets the edition flag so that the demo test cannot leak into later tests.
Imports Policies_Manual_DotNET

''' <summary>
''' The jobs of the forms the first commit lacked.
''' and the evaluation notice, each from its menu item in the shipped (Professional) edition.
''' </summary>
<TestFixture>
Public Class FormsTests
    <TearDown>
    Public Sub Finish()
        ' The demo test switches this global flag on; resetting it here makes every later test run
        ' as the professional edition again.
        IsDemoVersion = False
        PM.Finish()
    End Sub

    ''' <summary>The first policy of the sample handbook, opened and set to an editable status as a user would.</summary>
    Private Shared Function EditablePolicy(ByVal mf As MainForm) As Integer
        ' OnClick is protected on Control, so it is reached through reflection to act like a user
        ' clicking the picture box that shows the policy tree.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mf.policyTreePictureBox, {EventArgs.Empty})
        ' Root, then its first heading, then that heading's first policy.
        mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0).Nodes(0).Nodes(0)
        ' Waits up to 5000 ms until the tree is enabled again, which the code treats as the sign
        ' that the selected policy has finished loading.
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        ' Index 1 is the status this fixture treats as editable, and the assertion below checks
        ' that.
        mf.statusComboBox.SelectedIndex = 1
        ' Opening and then closing the drop-down mimics a user's pick, so the handler that runs
        ' when the list closes applies the new status.
        mf.statusComboBox.DroppedDown = True
        mf.statusComboBox.DroppedDown = False
        Dialogs.Pump(100)
        Assert.IsFalse(mf.Tern1.ReadOnlyMode, "the policy is editable")
        ' The id lets callers read this policy's PolicyTree and PolicyText rows after saving.
        Return mf.PolicyTree.CurPolicyTreeId
    End Function

    ''' <summary>An answer to FrmInputHyperlink.</summary>
    Private Shared Function Hyperlink(ByVal desc As String, ByVal link As String) As Action(Of Form)
        ' Both boxes are filled before OK is pressed, so a single answer serves the insert dialog
        ' and the edit dialog alike.
        Return Dialogs.Fill(Sub(f)
                                DirectCast(f, FrmInputHyperlink).txtDesc.Text = desc
                                DirectCast(f, FrmInputHyperlink).txtLink.Text = link
                            End Sub, "OK")
    End Function

    ''' <summary>The professional edition asks no admin password; every heading and policy goes.</summary>
    <Test>
    Public Sub RemoveAllPoliciesEmptiesTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The answer presses Remove and then Close on the same form.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, RemoveAllPoliciesForm).removeButton.PerformClick(), "Close"))
            mf.RemoveAllPoliciesToolStripMenuItem.PerformClick()
            ' A count of exactly one shows that no password or confirmation form appeared before
            ' the removal form; on failure the message lists every form seen.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        ' Without any sent e-mail, the policy text rows are removed outright.
        Assert.AreEqual(0, mf.PMFile.Database.ExecuteReader("SELECT * FROM PolicyText").Rows.Count)
        Assert.AreEqual(0, mf.TreeControl1.Nodes(0).Nodes.Count)
    End Sub

    ''' <summary>Once a policy was e-mailed, every node is only flagged deleted, and leaves the tree.</summary>
    <Test>
    Public Sub RemoveAllPoliciesOnlyFlagsThemOnceOneWasEmailed()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' A sent-email record linked to one policy, the first under the second heading, is what
        ' changes how removal behaves.
        PM.Rows(mf.PMFile.PmFilePath, "INSERT INTO SentEmail (UniqueID, EmailedDate) VALUES ('1', ?)", Date.Today)
        PM.Rows(mf.PMFile.PmFilePath, "INSERT INTO SentEmailPolicyTree (SentEmailID, PolicyTreeID) VALUES (1, ?)", CType(mf.TreeControl1.Nodes(0).Nodes(1).Nodes(0).Tag, PolicyTree.TNodeInfo).PolicyTreeID)
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, RemoveAllPoliciesForm).removeButton.PerformClick(), "Close"))
            mf.RemoveAllPoliciesToolStripMenuItem.PerformClick()
        End Using
        ' PNodeID 0 marks the root row, so only headings and policies are read here, and each
        ' row's Deleted column is collected.
        Dim flags = mf.PMFile.Database.ExecuteReader("SELECT * FROM PolicyTree WHERE PNodeID <> 0").Rows.Cast(Of DataRow).Select(Function(r) CBool(r("Deleted"))).ToList()
        ' More than three flagged rows shows that headings as well as policies were kept as rows,
        ' each marked deleted.
        Assert.That(flags, Has.Count.GreaterThan(3).And.All.True)
        Assert.AreEqual(0, mf.TreeControl1.Nodes(0).Nodes.Count)
    End Sub

    ''' <summary>Version control turned on is kept in the handbook.</summary>
    <Test>
    Public Sub VersionControlTurnedOnIsKeptInTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' RadioButton1 is the On choice in the versioning form.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, PolicyVersioningForm).RadioButton1.Checked = True, "OK"))
            mf.PolicyVersionControlToolStripMenuItem.PerformClick()
        End Using
        ' The mode is stored in the handbook file, not in the global settings database.
        Assert.IsTrue(CBool(PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyVersionControlMode").Rows(0)("ModeOn")))
    End Sub

    ''' <summary>With version control on, Save asks first, and a major change raises the major version.</summary>
    <Test>
    Public Sub SaveUnderVersionControlAsksFirstAndRaisesTheVersion()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, PolicyVersioningForm).RadioButton1.Checked = True, "OK"))
            mf.PolicyVersionControlToolStripMenuItem.PerformClick()
        End Using
        Dim id As Integer = EditablePolicy(mf)
        Dim sql As String = "SELECT * FROM PolicyTree WHERE PolicyTreeID = ?"
        ' Reads the major number before the edit so that the assertion after saving can expect
        ' exactly one more.
        Dim major As Integer = CInt(PM.Rows(mf.PMFile.PmFilePath, sql, id).Rows(0)("PolicyMajor"))
        ' Places the cursor at the start of the first line so the inserted text lands inside the
        ' policy body.
        mf.Tern1.SetTerCursorPos(1, 0, True)
        mf.Tern1.InsertTerText("Revised. ")
        ' The warning form's box is checked before Yes; the test then expects the major number to
        ' rise, for example from 1 to 2.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, SavePolicyWarningForm).CheckBox1.Checked = True, "Yes"))
            mf.SaveToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual(major + 1, CInt(PM.Rows(mf.PMFile.PmFilePath, sql, id).Rows(0)("PolicyMajor")))
        Assert.That(PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID = ?", id).Rows(0)("Description"), Does.Contain("Revised."))
    End Sub

    ''' <summary>A hyperlink inserted, then edited, is saved in the policy text.</summary>
    <Test>
    Public Sub AHyperlinkInsertedThenEditedIsSavedInThePolicyText()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim id As Integer = EditablePolicy(mf)
        ' The link is inserted at the start of the first line.
        mf.Tern1.SetTerCursorPos(1, 0, True)
        Using d As New Dialogs(Hyperlink("Fair Work", "https://fairwork.example/"))
            mf.WebAddressLinkToolStripMenuItem.PerformClick()
        End Using
        ' Column 2 falls inside the link text inserted above, which lets the edit command find the
        ' link to change.
        mf.Tern1.SetTerCursorPos(1, 2, True)
        Using d As New Dialogs(Hyperlink("Fair Work Ombudsman", "https://ombudsman.example/"))
            mf.EditHyperlinkToolStripMenuItem.PerformClick()
        End Using
        ' Saving without version control turned on needs only a plain Yes.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.SaveToolStripMenuItem.PerformClick()
        End Using
        Dim text As String = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID = ?", id).Rows(0)("Description").ToString
        ' The stored text keeps the link as a HYPERLINK field, and it must hold the edited
        ' address, not the first one.
        Assert.That(text, Does.Contain("HYPERLINK ""https://ombudsman.example/"""))
        Assert.That(text, Does.Contain("Fair Work Ombudsman"))
    End Sub

    ''' <summary>A renamed term is stored and shows in the menus.</summary>
    <Test>
    Public Sub ARenamedTermShowsInTheMenus()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' The box is found by its Tag rather than by its control name, and term 3 is the singular
        ' word used for a policy.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) Dialogs.Find(Of TextBox)(f, Function(t) "TextBox3".Equals(t.Tag)).Text = "Procedure", "OK"))
            mf.TerminologyToolStripMenuItem.PerformClick()
        End Using
        ' Both menu texts are built from the singular term, so renaming it changes each of them.
        Assert.AreEqual("Add New Procedure", mf.AddNewPolicyToolStripMenuItem.Text)
        Assert.AreEqual("Procedure Version Control...", mf.PolicyVersionControlToolStripMenuItem.Text)
        ' Terminology lives in the global settings database, not in the handbook file.
        Assert.AreEqual("Procedure", PM.Rows(GlobalINIInst.GlobalINIDBInst.DataSourcePath, "SELECT * FROM Terminology WHERE TerminologyID = 3").Rows(0)("Singular"))
    End Sub

    ''' <summary>The employee editor's Settings make the e-mail address optional.</summary>
    <Test>
    Public Sub EmployeeSettingsMakeTheEmailOptional()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' The settings dialog opens from the employee editor's own loop, where the next answer meets it.
        Using d As New Dialogs(Sub(f) f.BeginInvoke(Sub()
                                                        ' This runs once the editor's own message loop picks
                                                        ' it up, while the editor is showing.
                                                        Dim e As EditEmployeesForm = DirectCast(f, EditEmployeesForm)
                                                        ' An employee node is selected before Settings is
                                                        ' clicked.
                                                        e.TreeControl1.SelectedNode = e.TreeControl1.Nodes(0).Nodes(0)
                                                        e.settingsButton.PerformClick()
                                                        ' Cancel closes the editor after the settings dialog
                                                        ' has been answered, which ends the menu command.
                                                        Dialogs.Click(f, "Cancel")
                                                    End Sub),
                               Dialogs.Fill(Sub(f) DirectCast(f, EditEmployeeDetailsSettingsForm).CheckBox3.Checked = False, "OK"))
            mf.EditEmployeesToolStripMenuItem.PerformClick()
        End Using
        Dim setting As DataRow = PM.Rows(GlobalINIInst.GlobalINIDBInst.DataSourcePath, "SELECT * FROM EmployeeDetailsSetting").Rows(0)
        Assert.IsFalse(CBool(setting("Email")))
        ' FName stays true, which shows that only the unchecked box changed.
        Assert.IsTrue(CBool(setting("FName")))
    End Sub

    ''' <summary>The professional edition offers no employee database mapping and no admin password.</summary>
    <Test>
    Public Sub TheProfessionalEditionOffersNoEmployeeDatabaseMappingNorAdminPassword()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' Available, not Visible, is checked because tool strip items report Visible as false
        ' whenever their menu is closed.
        Assert.IsFalse(mf.MapEmployeeDatabaseToolStripMenuItem.Available)
        Assert.IsFalse(mf.ChangeAdminPasswordToolStripMenuItem.Available)
    End Sub

    ''' <summary>Reconfigured to blank policies, Add New Policy opens the blank policy form.</summary>
    <Test>
    Public Sub ReconfiguredToBlankPoliciesAddNewPolicyOpensTheBlankForm()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' RadioButton2 selects blank policies, and the next assertion reads that back as UseWizard
        ' being false.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, ReconfigureHandbookForm).RadioButton2.Checked = True, "OK"))
            mf.ReconfigureHandbookToolStripMenuItem.PerformClick()
        End Using
        Assert.IsFalse(CBool(PM.Rows(GlobalINIInst.GlobalINIDBInst.DataSourcePath, "SELECT * FROM ConfigureHandbook").Rows(0)("UseWizard")))
        Dim shown As Form = Nothing
        ' Records whichever form appears; setting DialogResult on a modal form closes it, so the
        ' test ends without adding anything.
        Using d As New Dialogs(Sub(f)
                                   shown = f
                                   f.DialogResult = DialogResult.Cancel
                               End Sub)
            ' A heading is selected first so that the new policy has a parent.
            mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0).Nodes(0)
            mf.AddNewPolicyToolStripMenuItem.PerformClick()
        End Using
        Assert.IsInstanceOf(Of AddNewPolicyWithBlank)(shown)
    End Sub

    ''' <summary>The e-mail body text is stored in the handbook.</summary>
    <Test>
    Public Sub EmailBodyTextIsStoredInTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' The placeholder in angle brackets is expected to be stored literally, not expanded.
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, OptionEmailBodyTextForm).bodyTextBox.Text = "Dear staff of <COMPANY>, please read.", "OK"))
            mf.EmailBodyTextToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("Dear staff of <COMPANY>, please read.", PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM EmailBodyText").Rows(0)("BodyText"))
    End Sub

    ''' <summary>The tree background image turned on is stored and shown behind the policy tree.</summary>
    <Test>
    Public Sub TreeBackgroundImageTurnedOnShowsBehindTheTree()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        Using d As New Dialogs(Dialogs.Fill(Sub(f) DirectCast(f, OptionTreeViewBackGroundImageForm).RadioButton1.Checked = True, "OK"))
            mf.TreeViewBackgroundToolStripMenuItem.PerformClick()
            ' Exactly one form means the option took effect without any further prompt.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        ' The flag is kept in the global settings database, while the image is applied straight to
        ' the main form's tree.
        Assert.IsTrue(CBool(PM.Rows(GlobalINIInst.GlobalINIDBInst.DataSourcePath, "SELECT * FROM TreeBackGroundImage").Rows(0)("Display")))
        Assert.IsNotNull(mf.TreeControl1.BackgroundImage)
    End Sub

    ''' <summary>About shows the edition and year version; Modification History shows ModifLog.rtf.</summary>
    <Test>
    Public Sub AboutAndModificationHistoryShowTheProductAndItsHistory()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        Dim edition As String = Nothing, version As String = Nothing, history As String = Nothing
        ' The two answers are consumed in order: the first by the About box, the second by the
        ' form that shows the history.
        Using d As New Dialogs(Dialogs.Fill(Sub(f)
                                                edition = DirectCast(f, AboutBox).LabelEdition.Text
                                                version = DirectCast(f, AboutBox).LabelVersion.Text
                                            End Sub, "OK"),
                               Dialogs.Fill(Sub(f) history = DirectCast(f, frmEvalMsgBox).RichTextBox1.Text, "OK"))
            mf.AboutToolStripMenuItem.PerformClick()
            mf.ModificationHistoryToolStripMenuItem.PerformClick()
            ' Two forms seen proves that each menu item opened exactly one form.
            Assert.AreEqual(2, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Assert.AreEqual("Professional Version", edition)
        Assert.That(version, Does.Contain("2012"))
        Assert.That(history, Does.Contain("Modification History"))
    End Sub

    ''' <summary>The demo edition shows the evaluation notice instead of adding a heading.</summary>
    <Test>
    Public Sub TheDemoEditionShowsTheEvaluationNoticeInsteadOfTheCommand()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        ' The flag is set after the handbook is created, so only the command below runs under the
        ' demo edition.
        IsDemoVersion = True
        Dim shown As Form = Nothing
        Using d As New Dialogs(Sub(f)
                                   shown = f
                                   f.DialogResult = DialogResult.Cancel
                               End Sub)
            mf.TreeControl1.SelectedNode = mf.TreeControl1.Nodes(0)
            mf.AddNewHeadingToolStripMenuItem.PerformClick()
            ' The form may come up only after PerformClick returns, so the test pumps messages for
            ' up to 3000 ms until it has been seen.
            PM.PumpUntil(Function() shown IsNot Nothing, 3000)
        End Using
        Assert.IsInstanceOf(Of frmEvalMsgBox)(shown)
        Assert.That(DirectCast(shown, frmEvalMsgBox).RichTextBox1.Text, Does.Contain("evaluation version"))
        ' The root still has no children, so the heading command itself never ran.
        Assert.AreEqual(0, mf.TreeControl1.Nodes(0).Nodes.Count)
    End Sub
End Class
