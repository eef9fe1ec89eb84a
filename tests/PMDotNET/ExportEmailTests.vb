' Drives the program's Export and Import wizards, its e-mail and notification tools and its
' compliance view from NUnit tests, then checks the workbook, the drafted .eml files and their
' attachment folders, and the handbook's database rows. Each Dialogs block is given handlers in
' the order the test expects its dialogs to appear, and records the text of what it saw in Seen.
' Steps that must wait until the handler has returned are queued with BeginInvoke. WhenAlone and
' PM.PumpUntil hold the test until the form or the mail it needs exists. PM.Finish runs after
' every test.
Imports System.Xml.Linq
Imports Crownwood.DotNetMagic.Controls
Imports Policies_Manual_DotNET

''' <summary>Policies exported to and imported from a workbook, e-mailed, notified, and their compliance.</summary>
<TestFixture>
Public Class ExportEmailTests
    ''' <summary>The harness's first employee as the employee trees show her.</summary>
    Private Const Ann As String = "Smith, Ann [ann@acme.example]"

    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>
    ''' Walks the whole tree depth-first and checks every node whose text exactly equals one of the
    ''' texts, at any depth; it never unchecks a node, and a text that occurs twice gets both nodes
    ''' checked.
    ''' </summary>
    Private Shared Sub Tick(ByVal nodes As NodeCollection, ByVal ParamArray texts() As String)
        For Each n As Node In nodes
            If texts.Contains(n.Text) Then n.Checked = True
            Tick(n.Nodes, texts)
        Next
    End Sub

    ''' <summary>An answer that leaves a progress window to close by itself.</summary>
    Private Shared Sub Leave(ByVal f As Form)
    End Sub

    Private Shared Function Errors(ByVal d As Dialogs) As String
        ' Keeps only the seen entries that start with "Error", so the result is "" when none
        ' appeared; the tests assert that empty string to mean no error was shown.
        Return String.Join(" | ", d.Seen.Where(Function(s) s.StartsWith("Error")))
    End Function

    Private Shared Function Folder(ByVal name As String) As String
        ' Every mail folder lies under PM.Root in Outlook, e.g. Outbox, Inbox or Sent Items.
        Return Path.Combine(PM.Root, "Outlook", name)
    End Function

    Private Shared Function Mails(ByVal folderName As String) As String()
        ' Returns an empty array while the folder does not yet exist, so polling for Length > 0
        ' works before the first mail is written.
        Return If(Directory.Exists(Folder(folderName)), Directory.GetFiles(Folder(folderName), "*.eml"), New String() {})
    End Function

    ''' <summary>The Export wizard with these policies ticked, saved as Exp.xls in the test's folder.</summary>
    Private Shared Function Export(ByVal mf As MainForm, ByVal ParamArray policies() As String) As String
        ' The handlers after the first answer the save dialog with this path and then press OK on
        ' the result message.
        Dim xls As String = Path.Combine(PM.Root, "Exp.xls")
        Dim x As ExportPoliciesForm = Nothing
        Using d As New Dialogs(Sub(f)
                                   x = DirectCast(f, ExportPoliciesForm)
                                   Tick(x.TreeControl1.Nodes, policies)
                                   ' The first Next is pressed at once; the second waits until
                                   ' this handler has returned, so the save dialog it opens is
                                   ' answered by the next handler and not from inside this one.
                                   x.NextButton.PerformClick()
                                   ' The folder the user goes to in the save dialog.
                                   x.SaveFileDialog1.InitialDirectory = PM.Root
                                   x.BeginInvoke(New Action(AddressOf x.NextButton.PerformClick))
                               End Sub, Dialogs.PickFile(xls), Dialogs.Reply(DialogResult.OK))
            mf.ExportPoliciesToolStripMenuItem.PerformClick()
            ' The last recorded dialog must be the success message, so an error shown earlier does
            ' not pass unnoticed.
            Assert.That(d.Seen.Last(), Does.EndWith(": Exported successfully!"))
        End Using
        ' Its Timer1 would open the workbook in the program the shell links to .xls files; there is none here.
        x.Timer1.Enabled = False
        ' The form variable is still reachable after the Using block, which is why the timer is
        ' switched off here and not inside the handler.
        Return xls
    End Function

    ''' <summary>The Import wizard on that workbook, importing every matched item; the dialogs seen.</summary>
    Private Shared Function Import(ByVal mf As MainForm, ByVal xls As String) As List(Of String)
        ' refused is set by the third handler when the message says the file was not exported by
        ' the program; go reads it to choose Close over Next and Import.
        Dim x As ImportPoliciesForm = Nothing, refused As Boolean
        ' Once the wizard has loaded the workbook: Next to the list of items, then Import; when it refused the file: Close.
        Dim go As Action = Sub()
                               ' In the refusal case the wizard is closed with Cancel, so no
                               ' success message follows.
                               If refused Then
                                   x.btnCancel.PerformClick()
                               Else
                                   x.NextButton.PerformClick()
                                   ' As in Export, the second Next is queued so that Import runs
                                   ' only after the list of items has been shown.
                                   x.BeginInvoke(New Action(AddressOf x.NextButton.PerformClick))
                               End If
                           End Sub
        Using d As New Dialogs(Sub(f)
                                   x = DirectCast(f, ImportPoliciesForm)
                                   x.OpenFileDialog1.InitialDirectory = PM.Root
                                   ' Browse is queued until the handler returns, so the open
                                   ' dialog it shows is answered by the second handler.
                                   x.BeginInvoke(New Action(AddressOf x.btnBrowse.PerformClick))
                               End Sub, Sub(f)
                                            Dialogs.PickFile(xls)(f)
                                            ' After picking the file this waits until the items
                                            ' panel shows or a refusal was read, and until no
                                            ' other modal window is open, before it moves on.
                                            WhenAlone(x, Function() x.Panel2.Visible OrElse refused, go)
                                        End Sub, Sub(f)
                                                     ' Every message is closed with OK; a refusal message
                                                     ' also sets the flag that turns go into Cancel.
                                                     refused = Dialogs.MessageOf(f).Contains("not exported")
                                                     f.DialogResult = DialogResult.OK
                                                 End Sub)
            mf.ImportPoliciesToolStripMenuItem.PerformClick()
            ' Seen is read before the Using block disposes d, and the list it returns is what the
            ' callers inspect.
            Return d.Seen
        End Using
    End Function

    ''' <summary>Runs the action once the condition holds and that dialog is the only one open.</summary>
    Private Shared Sub WhenAlone(ByVal dialog As Form, ByVal ready As Func(Of Boolean), ByVal action As Action)
        ' Polls every 50 ms on the form's message loop instead of blocking, so the dialogs it
        ' waits on can keep running.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Waits while the condition is false or while any other visible
                               ' modal form is open, such as a message box over the wizard.
                               If Not ready() OrElse Application.OpenForms.Cast(Of Form).Any(Function(g) g IsNot dialog AndAlso g.Modal AndAlso g.Visible) Then Return
                               ' The timer is disposed before the action runs, so the action runs
                               ' once even if it pumps messages and another tick would be due.
                               t.Dispose()
                               action()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Tools › Notification [Via Email] for the Leave policy to Ann; the drafted mail's path.</summary>
    Private Shared Function Notify(ByVal mf As MainForm) As String
        Using d As New Dialogs(Sub(f)
                                   Dim x As NotificationViaEmailForm = DirectCast(f, NotificationViaEmailForm)
                                   Tick(x.TreeControl1.Nodes, "Leave")
                                   Tick(x.TreeControl2.Nodes, Ann)
                                   ' Four Next presses take the wizard through its pages to the
                                   ' send step, with one policy and one employee ticked.
                                   For i As Integer = 1 To 4
                                       x.nextButton.PerformClick()
                                   Next
                               End Sub, AddressOf Leave)
            mf.NotificationViaEmailToolStripMenuItem.PerformClick()
            ' The mail is written in the background; waiting up to 20 s for the first .eml, and
            ' then 300 ms more, lets any late dialog be recorded before errors are checked.
            PM.PumpUntil(Function() Mails("Outbox").Length > 0, 20000)
            Dialogs.Pump(300)
            Assert.AreEqual("", Errors(d))
        End Using
        ' Single fails if more than one draft was written, so one notification must make exactly
        ' one mail.
        Return Mails("Outbox").Single()
    End Function

    <Test>
    Public Sub ExportWritesTheTickedPoliciesToAWorkbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The exported workbook is XML, so it is read with XDocument; sheets are keyed by their
        ' name attribute.
        Dim book As XDocument = XDocument.Load(Export(mf, "Leave"))
        ' ToDictionary throws on a repeated sheet name, so this also asserts that names are
        ' unique.
        Dim sheets = book.Root.Elements("sheet").ToDictionary(Function(s) s.Attribute("name").Value)
        Assert.That(sheets("Leave").ToString(), Does.Contain("two weeks ahead"))
        Assert.IsFalse(sheets.ContainsKey("Workplace Safety"))
        ' The contents sheet must link the policy's name to cell A1 of that policy's own sheet.
        Assert.AreEqual("#'Leave'!A1", sheets("Table of Content").Elements("cell").Single(Function(c) c.Value = "Leave").Attribute("link").Value)
    End Sub

    <Test>
    Public Sub ImportBringsTheWorkbooksTextIntoTheHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim xls As String = Export(mf, "Leave", "Code of Conduct")
        ' The workbook edited outside the program.
        File.WriteAllText(xls, File.ReadAllText(xls).Replace("two weeks", "three weeks").Replace("Raise any concern", "Report any concern"))
        Assert.That(Import(mf, xls).Last(), Does.EndWith(": Imported successfully!"))
        ' Reads the stored document of one policy from the handbook file by its tree id, from the
        ' first row returned.
        Dim text As Func(Of Integer, String) = Function(id) CStr(PM.Rows(mf.PMFile.PmFilePath, "SELECT Document FROM PolicyText WHERE PolicyTreeID = ?", id).Rows(0)(0))
        Assert.That(text(5), Does.Contain("three weeks ahead"))
        Assert.That(text(4), Does.Contain("Report any concern"))
        ' This id's text is not touched by the edit above, so its check guards that unchanged text
        ' survives the import.
        Assert.That(text(6), Does.Contain("Report hazards"))
    End Sub

    <Test>
    Public Sub ImportRefusesAWorkbookTheProgramDidNotExport()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim xls As String = Path.Combine(PM.Root, "Other.xls")
        ' A workbook with an IndexTable sheet that the program did not write; Import must refuse
        ' it and show no success message.
        File.WriteAllText(xls, "<workbook tabs=""true"" active=""1""><sheet name=""IndexTable"" visible=""-1"" gridlines=""true"" headings=""true"" protected=""false""><cell r=""1"" c=""1"" t=""s"">Leave</cell><cell r=""1"" c=""2"" t=""n"">5</cell></sheet></workbook>")
        Dim seen As List(Of String) = Import(mf, xls)
        Assert.That(String.Join(" | ", seen), Does.Contain("Selected file is not exported by"))
        Assert.IsFalse(seen.Any(Function(x) x.EndsWith(": Imported successfully!")))
    End Sub

    <Test>
    Public Sub EmailingTheHandbookPutsAMailWithItInTheOutboxAndRecordsIt()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Using d As New Dialogs(Sub(f)
                                   ' Five Next presses run the compile wizard to its end; the
                                   ' second handler leaves the progress window to close by itself.
                                   For i As Integer = 1 To 5
                                       DirectCast(f, CompileHandbookForm).nextButton.PerformClick()
                                   Next
                               End Sub, AddressOf Leave)
            mf.compileHandbookToolStripButton.PerformClick()
        End Using
        Using d As New Dialogs(Sub(f)
                                   Dim x As SendEmailForm2 = DirectCast(f, SendEmailForm2)
                                   ' The employee tree fills after the form shows, so the test
                                   ' waits for it before ticking Ann.
                                   PM.PumpUntil(Function() x.TreeControl2.Nodes.Count > 0, 10000)
                                   Tick(x.TreeControl2.Nodes, Ann)
                                   x.sendButton.PerformClick()
                               End Sub)
            mf.emailHandbookToolStripButton.PerformClick()
            Assert.AreEqual("", Errors(d))
        End Using
        Dim mail As String = File.ReadAllText(Mails("Outbox").Single())
        Assert.That(mail, Does.Contain("To: ann@acme.example"))
        ' The subject starts with the UniqueID the program stored for this mail, e.g.
        ' "[<id>][Agreed]".
        Assert.That(mail, Does.Contain("Subject: [" & CStr(PM.Rows(mf.PMFile.PmFilePath, "SELECT UniqueID FROM SentEmail").Rows(0)(0)) & "][Agreed]"))
        ' The attachment lies in a folder next to the .eml, named as the mail without its
        ' extension.
        Assert.That(File.ReadAllText(Path.Combine(Path.ChangeExtension(Mails("Outbox")(0), Nothing), "Compiled Policies.rtf")), Does.Contain("Workplace Safety"))
        Assert.AreEqual("ann@acme.example", PM.Rows(mf.PMFile.PmFilePath, "SELECT EmailedAddress FROM SentEmailEmployeeTree").Rows(0)(0))
        ' The test expects three recorded policy rows for the mailed handbook.
        Assert.AreEqual(3, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM SentEmailPolicyTree").Rows.Count)
    End Sub

    <Test>
    Public Sub NotifyingStaffMailsThemTheChosenPoliciesAndRecordsIt()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim mail As String = Notify(mf)
        Assert.That(File.ReadAllText(mail), Does.Contain("To: ann@acme.example"))
        Dim attached As String = File.ReadAllText(Path.Combine(Path.ChangeExtension(mail, Nothing), "Compiled Policies.rtf"))
        Assert.That(attached, Does.Contain("two weeks ahead"))
        Assert.That(attached, Does.Not.Contain("Workplace Safety"))
        ' The contents heading once, and the contents after it, not at the top of the document.
        Assert.AreEqual(attached.IndexOf("Table of Contents"), attached.LastIndexOf("Table of Contents"))
        ' The literal "\tab" is an RTF control word; the contents line for Leave must come after
        ' the heading.
        Assert.Less(attached.IndexOf("Table of Contents"), attached.IndexOf("Leave\tab"))
        Assert.AreEqual("Leave", PM.Rows(mf.PMFile.PmFilePath, "SELECT EmailedPolicyName FROM SentEmailPolicyTree").Rows.Cast(Of DataRow).Single()(0))
        Assert.AreEqual(1, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM EmployeeTreePolicyTree").Rows.Count)
    End Sub

    <Test>
    Public Sub UpdatingComplianceReadsTheSentMailAndTheAgreeingReply()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim mail As String = Notify(mf)
        ' The user sends the draft from the mail program, and Ann answers it.
        Dim lines As List(Of String) = File.ReadAllLines(mail).ToList()
        ' The Date header goes after the first three header lines, as a sent mail would carry it.
        lines.Insert(3, "Date: " & Date.UtcNow.ToString("r"))
        File.WriteAllLines(Path.Combine(Folder("Sent Items"), Path.GetFileName(mail)), lines)
        ' lines(2) is the Subject line; Substring(9) drops "Subject: " (nine characters), so the
        ' reply's subject is "RE: " and the original subject.
        File.WriteAllLines(Path.Combine(Folder("Inbox"), "reply.eml"), {"From: Ann Smith <ann@acme.example>", "To: root@vm", "Subject: RE: " & lines(2).Substring(9), "X-Message-Class: IPM.Note", "", "I agree."})
        Dim x As ViewComplianceForm = Nothing, errorsSeen, notified, agreed, byEmployee, policyLog, employeeLog As String
        ' Any message box that Update Status shows is closed and kept; the compliance window stays.
        Dim others As Action(Of Form) = Sub(g) If Not TypeOf g Is ViewComplianceForm Then g.DialogResult = DialogResult.Cancel
        Using d As New Dialogs(Sub(f)
                                   x = DirectCast(f, ViewComplianceForm)
                                   PM.PumpUntil(Function() x.DataGridView1.Rows.Count > 0, 10000)
                                   ' The nested Dialogs handles only the message boxes raised by
                                   ' Update Status, so they are closed and recorded without taking
                                   ' the outer handlers.
                                   Using inner As New Dialogs(others, others, others)
                                       x.updateButton.PerformClick()
                                       errorsSeen = Errors(inner)
                                   End Using
                                   ' Row 1 of each grid is read through FormattedValue, the text
                                   ' the user sees, e.g. "100%".
                                   notified = CStr(x.DataGridView1.Rows(1).Cells(6).FormattedValue)
                                   agreed = CStr(x.DataGridView1.Rows(1).Cells(7).FormattedValue)
                                   byEmployee = CStr(x.DataGridView2.Rows(1).Cells(3).FormattedValue)
                                   ' Column 8 of row 1 is the link cell; the click is queued so
                                   ' that the log form opens after this handler has returned and
                                   ' is answered by the second handler.
                                   x.BeginInvoke(New Action(Sub() Raise(x.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(8, 1))))
                               End Sub, Sub(f)
                                            policyLog = LogText(DirectCast(f, EmailLogForPolicyForm).ListView2)
                                            ' A header click on column 3 of the employee grid
                                            ' opens the employee log, which the third handler
                                            ' reads.
                                            x.BeginInvoke(New Action(Sub() Raise(x.DataGridView2, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(3, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))))
                                        End Sub, Sub(f)
                                                     employeeLog = LogText(DirectCast(f, EmailLogForEmployeeForm).ListView2)
                                                     ' Closing the compliance window ends the outer menu
                                                     ' call, so the assertions below run on the values
                                                     ' gathered above.
                                                     x.BeginInvoke(New Action(AddressOf x.closeButton.PerformClick))
                                                 End Sub)
            mf.ViewComplianceByPoliciesToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("", errorsSeen)
        Assert.AreEqual("100%", notified, "the mail was sent")
        Assert.AreEqual("100%", agreed)
        Assert.AreEqual("Agreed", byEmployee)
        Assert.AreEqual("Ann Smith ann@acme.example 1.0.0.0 Agreed", policyLog)
        Assert.AreEqual("Leave 1.0.0.0 1.0.0.0 ann@acme.example", employeeLog)
        Assert.IsFalse(IsDBNull(PM.Rows(mf.PMFile.PmFilePath, "SELECT EmailedDate FROM SentEmail").Rows(0)(0)))
        ' The test expects the value 2 in Confirmation after the agreeing reply is read.
        Assert.AreEqual(2, PM.Rows(mf.PMFile.PmFilePath, "SELECT Confirmation FROM EmployeeTreePolicyTree").Rows(0)(0))
    End Sub

    <Test>
    Public Sub AReminderFromTheComplianceViewMailsTheTickedPolicyAgain()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Notify(mf)
        Using d As New Dialogs(Sub(f)
                                   Dim x As ViewComplianceForm = DirectCast(f, ViewComplianceForm)
                                   PM.PumpUntil(Function() x.DataGridView1.Rows.Count > 0, 10000)
                                   ' Ticks the first cell of the employee grid's row 1, then
                                   ' queues Send so that the send form opens after this handler.
                                   x.DataGridView2.Rows(1).Cells(0).Value = True
                                   x.BeginInvoke(New Action(AddressOf x.sendButton.PerformClick))
                               End Sub, Sub(f)
                                            Dim s As SendEmailForm2 = DirectCast(f, SendEmailForm2)
                                            PM.PumpUntil(Function() s.TreeControl2.Nodes.Count > 0, 10000)
                                            Tick(s.TreeControl2.Nodes, Ann)
                                            s.sendButton.PerformClick()
                                        End Sub, AddressOf Leave)
            mf.ViewComplianceByEmployeesToolStripMenuItem.PerformClick()
            ' The reminder is a second mail, so the wait is for more than one .eml in the Outbox.
            PM.PumpUntil(Function() Mails("Outbox").Length > 1, 20000)
            Assert.AreEqual("", Errors(d))
        End Using
        Assert.AreEqual(2, Mails("Outbox").Length)
        ' Both mails must be recorded for Leave, one by Notify and one by the reminder.
        Assert.AreEqual(2, PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM SentEmailPolicyTree WHERE EmailedPolicyName = 'Leave'").Rows.Count)
    End Sub

    ''' <summary>The items of a log form's second list, once its timer has filled it; closes the form.</summary>
    Private Shared Function LogText(ByVal list As ListView) As String
        ' The log form fills its list after it opens, so this waits up to 5 s for the first item.
        PM.PumpUntil(Function() list.Items.Count > 0, 5000)
        Dim text As String = String.Join(" / ", list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
        ' Closing the form here returns control to the compliance window, which the next queued
        ' step uses.
        list.FindForm().Close()
        Return text
    End Function

    ''' <summary>Raises a grid's event as a click on its link cell or column header does.</summary>
    Private Shared Sub Raise(ByVal grid As DataGridView, ByVal method As String, ByVal e As EventArgs)
        ' The grid's OnCellContentClick and OnColumnHeaderMouseClick are protected, so they are
        ' found by reflection as non-public instance methods and invoked with the event arguments.
        GetType(DataGridView).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {e})
    End Sub
End Class
