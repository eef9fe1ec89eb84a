' Drives publishing, deleting, dashboard sign-in and web approval against a separate dashboard
' server process, then checks the results both in that server's store.xml and in the handbook's
' own database tables. Each test gets a fresh server with its own temporary data folder from
' StartServer, and Finish stops it and removes the folder, so tests share no server state. Dialog
' answers are built as Action(Of Form) values and handed to Dialogs in the order the dialogs are
' expected to come up. Later defers an answer's steps so the dialogs those steps open can be
' answered too. StartPublished gives several tests an already published handbook to build on.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>Publishing to the dashboard stand-in, deleting there, its sign-in and web approvals.</summary>
<TestFixture>
Public Class PublishTests
    ''' <summary>
    ''' Started anew for every test; Finish kills it if it is still running.
    ''' </summary>
    Private _server As Process
    ''' <summary>
    ''' Per-test folder that holds the server's store.xml, its docs folder of uploaded PDFs and
    ''' approvals.xml.
    ''' </summary>
    Private _data As String

    ''' <summary>
    ''' The dashboard stand-in on the port the program's settings name, with a data folder of its
    ''' own; while another run's server holds the port, it tries again.
    ''' </summary>
    <SetUp>
    Public Sub StartServer()
        ' The "N" format gives 32 hex digits with no hyphens, so every test run gets a folder name
        ' of its own and reads no earlier run's data.
        _data = Path.Combine(Path.GetTempPath(), "kpi" & Guid.NewGuid().ToString("N"))
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            ' The arguments are the port 8731 and the data folder, quoted so that a temp path with
            ' spaces stays one argument; standard output is redirected so its first line can be
            ' read as the ready signal.
            _server = Process.Start(New ProcessStartInfo("mono", "KPIDashboardServer.exe 8731 """ & _data & """") With {
                .WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            ' ReadLine returns Nothing only when the output stream has closed, which here means
            ' the process ended without writing a line; that case falls through to another try.
            If _server.StandardOutput.ReadLine() IsNot Nothing Then Exit Do
            ' Tries about once a second and fails the test once 180000 ms (three minutes) have
            ' passed.
            Assert.Less(clock.ElapsedMilliseconds, 180000, "the dashboard stand-in did not start")
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    <TearDown>
    Public Sub Finish()
        PM.Finish()
        ' Kill is called only while the process still runs, and WaitForExit follows in both cases
        ' so the server has stopped before its folder is deleted.
        If Not _server.HasExited Then _server.Kill()
        _server.WaitForExit()
        ' The Exists check covers the case where no folder was ever made; the delete is recursive
        ' and takes the docs subfolder with it.
        If Directory.Exists(_data) Then Directory.Delete(_data, True)
    End Sub

    ''' <summary>What the server holds: tables treecat and docs.</summary>
    Private Function Store() As DataSet
        ' Read from disk on every call, so it shows the server's state after the latest action; if
        ' store.xml is missing, ReadXml throws.
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(_data, "store.xml"))
        Return ds
    End Function

    ''' <summary>Lets a progress window run its work.</summary>
    Private Shared Sub Wait(ByVal f As Form)
    End Sub

    ''' <summary>An answer whose steps run once the dialog is up, so that the dialogs they open are answered in turn.</summary>
    Private Shared Function Later(ByVal steps As Action(Of Form)) As Action(Of Form)
        ' BeginInvoke posts steps onto the dialog's message queue, so this answer returns at once
        ' and the steps run later from the dialog's own message loop, with f captured so they get
        ' the same form.
        Return Sub(f) f.BeginInvoke(New MethodInvoker(Sub() steps(f)))
    End Function

    ''' <summary>The publish dialog: signs in as Anna, goes on with her first company, picks the category and clicks on.</summary>
    Private Shared Function SignInAndPick(ByVal category As String, Optional ByVal thenDo As Action(Of FrmPublish) = Nothing) As Action(Of Form)
        Return Later(Sub(f)
                         Dim p As FrmPublish = DirectCast(f, FrmPublish)
                         ' The condition is that the form's Timer1 is no longer enabled, with a
                         ' 5000 ms limit, and it is met before any field is filled in.
                         PM.PumpUntil(Function() Not p.Timer1.Enabled, 5000)
                         p.txtUser.Text = "anna@company.example"
                         p.txtPwd.Text = "anna"
                         ' Logon comes before Next, and the category tree is used only after Next;
                         ' the clicks rely on this order.
                         p.btnLogonKPIDash.PerformClick()
                         p.btnNext.PerformClick()
                         ' The node found by its text becomes the selection that btnChoosePolicy
                         ' then acts on.
                         p.tcDoc.SelectedNode = PM.FindNode(p.tcDoc.Nodes, category)
                         p.btnChoosePolicy.PerformClick()
                         ' thenDo runs last on the same publish dialog, after the category is
                         ' chosen; the single-PDF test uses it to switch mode and submit.
                         If thenDo IsNot Nothing Then thenDo(p)
                     End Sub)
    End Function

    ''' <summary>The sample handbook, published whole under "Company Policies" at the first publish.</summary>
    Private Shared Function StartPublished() As MainForm
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' Four answers, in order: the publish dialog, a Yes reply, Wait for the progress window,
        ' then OK for the closing message.
        Using d As New Dialogs(SignInAndPick("Company Policies"), Dialogs.Reply(DialogResult.Yes), AddressOf Wait, Dialogs.Reply(DialogResult.OK))
            mf.PublishThePolicyToolStripMenuItem.PerformClick()
            ' The last dialog seen must be the finishing message; on failure the whole list of
            ' seen dialogs shows where the flow stopped.
            Assert.That(d.Seen.LastOrDefault(), Does.Contain("Finish submiting document"), String.Join(" | ", d.Seen))
        End Using
        Return mf
    End Function

    <Test>
    Public Sub PublishTheHandbookPutsItsPoliciesOnTheServerAndMapsTheirIds()
        Dim mf As MainForm = StartPublished()
        Dim docs As DataTable = Store().Tables("docs")
        ' Six mapped rows in all, more than the three policies checked below, because headings are
        ' mapped too (DashboardIDs looks up a heading the same way).
        Dim map As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM Dashboard_map_tree WHERE CompanyID = 'C1' AND TemplateID = 0")
        Assert.AreEqual(6, map.Rows.Count)
        For Each policy As String In {"Code of Conduct", "Leave", "Workplace Safety"}
            ' Single fails on zero or several matches, so a missing upload and a doubled upload
            ' are both caught.
            Dim doc As DataRow = docs.Select("doctitle = '" & policy & "'").Single()
            Dim id As Integer = CInt(PM.Rows(mf.PMFile.PmFilePath, "SELECT PolicyTreeID FROM PolicyTree WHERE PolicyName = ?", policy).Rows(0)(0))
            ' Each policy's server docid must equal the DashboardID mapped to its PolicyTreeID,
            ' which joins the two sides.
            Assert.AreEqual(CInt(doc("docid")), CInt(map.Select("PolicyTreeID = " & id).Single()("DashboardID")))
            ' pdftotext puts a line feed after "Policy", so the uploaded PDF must show that label
            ' with the policy's name on the next line.
            Assert.That(PrintTests.PdfText(Path.Combine(_data, "docs", doc("docid") & ".pdf")), Does.Contain("Policy" & vbLf & policy))
        Next
    End Sub

    <Test>
    Public Sub PublishAsOnePdfUploadsTheCompiledHandbook()
        Dim mf As MainForm = StartPublished()
        ' The rbSum choice followed by btnSubmit is the one-PDF path, taken after the category is
        ' picked.
        Dim asPdf As Action(Of FrmPublish) = Sub(p)
                                                 p.rbSum.Checked = True
                                                 p.btnSubmit.PerformClick()
                                             End Sub
        ' The first TextBox found in the title prompt gets the document's title, then OK.
        Dim title As Action(Of Form) = Sub(f) Dialogs.Find(Of TextBox)(f, Function(t) True).Text = "Staff Handbook (PDF)"
        Using d As New Dialogs(SignInAndPick("Anna's Documents", asPdf), Dialogs.Fill(title, "OK"), AddressOf Wait, Dialogs.Reply(DialogResult.OK))
            mf.PublishThePolicyToolStripMenuItem.PerformClick()
            Assert.That(d.Seen.LastOrDefault(), Does.Contain("Finish submiting document"), String.Join(" | ", d.Seen))
        End Using
        Dim held As DataSet = Store()
        Dim doc As DataRow = held.Tables("docs").Select("doctitle = 'Staff Handbook (PDF)'").Single()
        ' The doubled quote escapes the apostrophe in the DataTable filter; the document's catID
        ' must be the CatID of the chosen category.
        Assert.AreEqual(held.Tables("treecat").Select("CatDesc = 'Anna''s Documents'").Single()("CatID"), doc("catID"))
        Dim pdf As String = Path.Combine(_data, "docs", doc("docid") & ".pdf")
        Dim text As String = PrintTests.PdfText(pdf)
        Assert.That(text, Does.Contain("Table of Contents"))
        Assert.That(text, Does.Contain("Follow safety signs and instructions."))
        ' The bytes are read as ASCII and only trailing whitespace is trimmed, so the file must
        ' end with the %%EOF marker and nothing may follow it.
        Assert.That(System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(pdf)).TrimEnd(), Does.EndWith("%%EOF"), "nothing after the PDF's end")
        ' The uploaded docid is also kept in the editor's dashboard config.
        Assert.AreEqual(doc("docid").ToString(), mf.GetDashboardConfigValue("docid"))
    End Sub

    <Test>
    Public Sub RepublishThePolicyUpdatesTheServersCopy()
        Dim mf As MainForm = StartPublished()
        ' The Leave policy's server id is taken before the edit, so its file can be found
        ' afterwards.
        Dim id As Integer = DashboardIDs(mf, "Leave")(0)
        mf.TreeControl1.SelectedNode = PM.FindNode(mf.TreeControl1.Nodes, "Leave")
        ' Lets the selection's handlers run before the field is edited.
        Dialogs.Pump(200)
        mf.policyNoTextBox.Text = "HR-099"
        ' The private OnLostFocus is called directly, as leaving the field would, so the new
        ' number is taken up before publishing.
        PM.CallPrivate(mf.policyNoTextBox, "OnLostFocus", EventArgs.Empty)
        Using d As New Dialogs(AddressOf Wait, Dialogs.Reply(DialogResult.OK))
            mf.ToolStripButtonPublish.PerformClick()
            Assert.AreEqual("PMDotNET: Published", d.Seen.LastOrDefault(), String.Join(" | ", d.Seen))
        End Using
        ' The PDF stored under the same id now carries HR-099, so the republish updated the
        ' existing item instead of adding a new one.
        Assert.That(PrintTests.PdfText(Path.Combine(_data, "docs", id & ".pdf")), Does.Contain("HR-099"))
    End Sub

    ''' <summary>The server's item ids of these policies or headings, as the handbook maps them.</summary>
    Private Shared Function DashboardIDs(ByVal mf As MainForm, ByVal ParamArray names() As String) As List(Of Integer)
        ' One query per name, with results in the same order as the names; a name that has no
        ' mapping leaves Rows empty and fails the test, and with several matches the first row is
        ' used.
        Return names.Select(Function(n) CInt(PM.Rows(mf.PMFile.PmFilePath, "SELECT m.DashboardID FROM Dashboard_map_tree m INNER JOIN PolicyTree p ON p.PolicyTreeID = m.PolicyTreeID WHERE p.PolicyName = ?", n).Rows(0)(0))).ToList()
    End Function

    <Test>
    Public Sub DeletingAPublishedPolicyOrHeadingDeletesItOnTheServer()
        Dim mf As MainForm = StartPublished()
        ' Indices: 0 Code of Conduct, 1 Leave, 2 the Health and Safety heading, 3 Workplace
        ' Safety, which sits under that heading.
        Dim ids As List(Of Integer) = DashboardIDs(mf, "Code of Conduct", "Leave", "Health and Safety", "Workplace Safety")
        mf.TreeControl1.SelectedNode = PM.FindNode(mf.TreeControl1.Nodes, "Code of Conduct")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.DeleteThePolicyToolStripMenuItem1.PerformClick()
            ' Only the single Yes confirmation may appear; any further dialog, such as an error,
            ' changes the count.
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Dim docs As DataTable = Store().Tables("docs")
        Assert.AreEqual(0, docs.Select("docid = " & ids(0)).Length, "the policy is still on the server")
        Assert.AreEqual(1, docs.Select("docid = " & ids(1)).Length)
        ' The local map row for the deleted policy must go as well, not only the server's copy.
        Assert.AreEqual(0, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM Dashboard_map_tree WHERE DashboardID = ?", ids(0)).Rows.Count)

        ' The heading's DashboardID is a CatID on the server, so deleting it must remove that
        ' category and the policy under it (ids 3) and leave Leave (ids 1) in place.
        mf.TreeControl1.SelectedNode = PM.FindNode(mf.TreeControl1.Nodes, "Health and Safety")
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.DeleteTheHeadingToolStripMenuItem1.PerformClick()
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Dim held As DataSet = Store()
        Assert.AreEqual(0, held.Tables("treecat").Select("CatID = " & ids(2)).Length, "the heading is still on the server")
        Assert.AreEqual(0, held.Tables("docs").Select("docid = " & ids(3)).Length)
        Assert.AreEqual(1, held.Tables("docs").Select("docid = " & ids(1)).Length)
    End Sub

    ''' <summary>Tools › Dashboard Authentication: signs in with this user and password, then picks the company and OKs, or cancels when refused.</summary>
    Private Shared Function SignIn(ByVal user As String, ByVal pwd As String, ByVal company As String) As Action(Of Form)
        Return Later(Sub(f)
                         Dim a As frmDashboardAuthentication = DirectCast(f, frmDashboardAuthentication)
                         a.txtUser.Text = user
                         a.txtPwd.Text = pwd
                         a.btnLogon.PerformClick()
                         ' After a refused logon btnOK stays disabled, which sends the answer to
                         ' Cancel; otherwise the company is chosen by its display text.
                         If a.btnOK.Enabled Then
                             a.cboCompany.Text = company
                             a.btnOK.PerformClick()
                         Else
                             a.btnCancel.PerformClick()
                         End If
                     End Sub)
    End Function

    ''' <summary>A wrong password is refused and keeps OK off; the right one lists the user's companies and OK keeps the sign-in.</summary>
    <Test>
    Public Sub DashboardAuthenticationKeepsTheSignIn()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        ' The refusal message is answered with OK and must be the last dialog seen.
        Using d As New Dialogs(SignIn("anna@company.example", "wrong", ""), Dialogs.Reply(DialogResult.OK))
            mf.BRADANORDashboardAuthenticationToolStripMenuItem.PerformClick()
            Assert.That(d.Seen.Last(), Does.Contain("Invalid user ID or password"))
        End Using
        ' A refusal stores nothing, so the saved email stays empty.
        Assert.AreEqual("", mf.GetDashboardConfigValue("email"))
        Using New Dialogs(SignIn("anna@company.example", "anna", "Second Company Pty"))
            mf.BRADANORDashboardAuthenticationToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("anna@company.example", mf.GetDashboardConfigValue("email"))
        Assert.AreEqual("anna", mf.GetDashboardConfigValue("pwd"))
    End Sub

    ''' <summary>Tools › Web Approval: ticks or unticks the box, which shows the state it finds, then OK.</summary>
    Private Shared Function SwitchWebApproval(ByVal mf As MainForm, ByVal turnOn As Boolean) As Boolean
        Dim shown As Boolean
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                           Dim w As frmWebApprovalActivation = DirectCast(f, frmWebApprovalActivation)
                                           ' The box's state is read before it is changed, so the
                                           ' returned value is what the dialog showed on opening.
                                           shown = w.cb1.Checked
                                           w.cb1.Checked = turnOn
                                       End Sub, "OK"))
            mf.WebApprovalToolStripMenuItem.PerformClick()
        End Using
        Return shown
    End Function

    <Test>
    Public Sub WebApprovalSwitchesOnAndOff()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        ' A new handbook starts with approval off; each switch then reports the state the previous
        ' one left behind.
        Assert.IsFalse(SwitchWebApproval(mf, True))
        Assert.IsTrue(mf.IsWebApprovalActivated())
        Assert.IsTrue(SwitchWebApproval(mf, False))
        Assert.IsFalse(mf.IsWebApprovalActivated())
    End Sub

    ''' <summary>
    ''' Checks only the nodes at this level, not their children.
    ''' </summary>
    Private Shared Sub Tick(ByVal nodes As NodeCollection)
        For Each n As Node In nodes
            n.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' With web approval on, the notification e-mail carries the approval link; the agreement
    ''' that Ann gives on the dashboard's page (the stand-in's approvals.xml) is read back by View
    ''' Agreement's Update Status into her confirmations, and marked as taken on the server.
    ''' </summary>
    <Test>
    Public Sub WebApprovalsReadBackUpdateTheConfirmations()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' Web approval is switched on before the notification is sent, so that the e-mail carries
        ' the approval link checked below.
        SwitchWebApproval(mf, True)
        Using New Dialogs(SignIn("ben@company.example", "ben", "Example Company Ltd"))
            mf.BRADANORDashboardAuthenticationToolStripMenuItem.PerformClick()
        End Using
        Dim notify As Action(Of Form) = Sub(f)
                                            Dim n As NotificationViaEmailForm = DirectCast(f, NotificationViaEmailForm)
                                            ' Next, every top-level node ticked, Next, all
                                            ' employees selected, then Next twice to send.
                                            n.nextButton.PerformClick()
                                            Tick(n.TreeControl1.Nodes)
                                            n.nextButton.PerformClick()
                                            n.btnSellAllEmp.PerformClick()
                                            n.nextButton.PerformClick()
                                            n.nextButton.PerformClick()
                                        End Sub
        Using New Dialogs(notify, AddressOf Wait)
            mf.NotificationViaEmailToolStripMenuItem.PerformClick()
            ' Waits up to 60000 ms for the first EmployeeTreePolicyTree rows, which appear once
            ' the send has gone through.
            PM.PumpUntil(Function() PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM EmployeeTreePolicyTree").Rows.Count > 0, 60000)
        End Using
        ' Single requires exactly one .eml file in Sent Items under the test root.
        Dim mail As String = File.ReadAllText(Directory.GetFiles(Path.Combine(PM.Root, "Outlook", "Sent Items"), "*.eml").Single())
        Assert.That(mail, Does.Contain("frmDesktopApproval.aspx?xcode="))
        Dim sent As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM SentEmail")
        ' One approval, keyed by company, application type, the handbook's database GUID and the
        ' first SentEmail row's UniqueID, with agreests set to Y.
        File.WriteAllText(Path.Combine(_data, "approvals.xml"), "<approvals><approval id=""7"" company=""C1"" application=""" & gbProdType.ToString() & """ dbfile=""" & mf.PMFile.DatabaseGuid &
                          """ uniqueid=""" & sent.Rows(0)("UniqueID").ToString() & """ agreedby=""ann@acme.example"" agreests=""Y"" /></approvals>")
        Using d As New Dialogs(Later(Sub(f)
                                         ' updateButton reads the approvals back and Close ends
                                         ' the dialog; Later makes both run from inside the
                                         ' dialog's loop.
                                         DirectCast(f, ViewComplianceForm).updateButton.PerformClick()
                                         f.Close()
                                     End Sub))
            mf.ViewComplianceByPoliciesToolStripMenuItem.PerformClick()
            Assert.AreEqual(1, d.Seen.Count, String.Join(" | ", d.Seen))
        End Using
        Dim confirmations As DataTable = PM.Rows(mf.PMFile.PmFilePath, "SELECT Confirmation FROM EmployeeTreePolicyTree")
        ' Three confirmation rows, and every one of them must hold 2 after the update.
        Assert.AreEqual(3, confirmations.Rows.Count)
        Assert.IsTrue(confirmations.Rows.Cast(Of DataRow)().All(Function(r) CInt(r(0)) = 2))
        ' The server's file must now mark the approval with desktop="Y".
        Assert.That(File.ReadAllText(Path.Combine(_data, "approvals.xml")), Does.Contain("desktop=""Y"""))
    End Sub
End Class
