' Compiles a new handbook made from the sample template in three ways and checks the result. The
' first compiles the whole handbook into the editor's compiled view, then closes that view again.
' The second ticks a single policy in the wizard's tree and compiles only that policy. The third
' writes an HTML site into a folder preset on the form's folder dialog. Each run queues answers
' for the compile wizard, any folder dialog and the progress window.
Imports Policies_Manual_DotNET

''' <summary>Compiling the handbook into the editor, and to an HTML site.</summary>
<TestFixture>
Public Class CompileTests
    <TearDown>
    Public Sub Finish()
        ' PM.Finish disposes the windows, runs pending finalizers and deletes the test's temporary
        ' folder.
        PM.Finish()
    End Sub

    <Test>
    Public Sub CompilingShowsTheWholeHandbookInTheEditorUntilTheCompiledViewIsClosed()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' Progress is queued, though it does nothing, so that the progress window takes an answer;
        ' a window with no answer left would be cancelled by Dialogs.
        Using New Dialogs(Wizard(False), AddressOf Progress)
            mf.compileHandbookToolStripButton.PerformClick()
        End Using
        Dim text As String = EditorTests.TextOf(mf)
        ' Table of contents lines are the name, a tab and the page, for example Human Resources on
        ' page 3.
        Assert.That(text, Does.Contain("Table of Contents").And.Contain("Human Resources" & vbTab & "3" & vbLf & "Code of Conduct" & vbTab & "4"))
        Assert.That(text, Does.Contain("Acme Pty Ltd").And.Contain("All staff act honestly").And.Contain("Workplace Safety" & vbLf & vbLf & "Description"))
        ' The first row of TableLayoutPanel1 is 25 high in the compiled view and 0 in the normal
        ' view.
        Assert.AreEqual(25, mf.TableLayoutPanel1.RowStyles(0).Height, "the compiled view")
        Assert.IsFalse(mf.PageSetupToolStripMenuItem.Enabled)

        mf.CloseToolStripButton.PerformClick()
        Assert.AreEqual(0, mf.TableLayoutPanel1.RowStyles(0).Height, "the normal view")
        Assert.IsTrue(mf.PageSetupToolStripMenuItem.Enabled)
        Assert.That(EditorTests.TextOf(mf), Does.Not.Contain("Table of Contents"))
    End Sub

    <Test>
    Public Sub CompilingPartOfTheHandbookTakesOnlyTheTickedPolicy()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Using New Dialogs(Sub(f)
                              Dim c As CompileHandbookForm = DirectCast(f, CompileHandbookForm)
                              c.nextButton.PerformClick()
                              ' One Next reaches the page with the policy tree; after the tick,
                              ' Wizard's own Next clicks carry on from that page.
                              PM.FindNode(c.TreeControl2.Nodes, "Code of Conduct").Checked = True
                              Wizard(False)(f)
                          End Sub, AddressOf Progress)
            mf.compileHandbookToolStripButton.PerformClick()
        End Using
        Dim text As String = EditorTests.TextOf(mf)
        Assert.That(text, Does.Contain("All staff act honestly"))
        Assert.That(text, Does.Not.Contain("Employees take annual, personal and other leave"), "Leave was not ticked")
    End Sub

    <Test>
    Public Sub CompilingToHtmlWritesTheSiteIntoTheChosenFolder()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim site As String = Directory.CreateDirectory(Path.Combine(PM.Root, "site")).FullName
        ' The folder dialog already points at the site folder, so the empty Fill answer only has
        ' to click OK.
        mf.FolderBrowserDialog1.SelectedPath = site
        Using New Dialogs(Wizard(True), Dialogs.Fill(Sub(f)
                                                     End Sub, "OK"), AddressOf Progress)
            mf.compileHandbookToolStripButton.PerformClick()
            ' Extra time, while answers are still given, for the site files to be written before
            ' they are checked.
            Dialogs.Pump(300)
        End Using
        Assert.IsTrue(File.Exists(Path.Combine(site, "default.html")) AndAlso File.Exists(Path.Combine(site, "ftiens4.js")))
        ' The left pane lists each policy with its page file, here Workplace Safety as 6.html.
        Assert.That(File.ReadAllText(Path.Combine(site, "left.html")), Does.Contain("insDoc(aux1, gLnk(""R"", ""Workplace Safety"", ""6.html""))"))
        Assert.That(File.ReadAllText(Path.Combine(site, "4.html")), Does.Contain("All staff act honestly"))
        Assert.AreEqual(1, mf.TabControl1.SelectedIndex, "the handbook tab again")
        Assert.IsFalse(mf.SplitContainer1.Panel1Collapsed)
    End Sub

    ''' <summary>The compile wizard stepped through to its end for the entire handbook, as a document or as HTML.</summary>
    Private Shared Function Wizard(ByVal html As Boolean) As Action(Of Form)
        Return Sub(f)
                   Dim c As CompileHandbookForm = DirectCast(f, CompileHandbookForm)
                   ' RadioButton2 chooses HTML output over a document.
                   c.RadioButton2.Checked = html
                   ' At most six Next clicks; the loop stops as soon as a click gives the wizard a
                   ' DialogResult, which ends the dialog.
                   For i As Integer = 1 To 6
                       c.nextButton.PerformClick()
                       If c.DialogResult <> DialogResult.None Then Exit For
                   Next
               End Sub
    End Function

    ''' <summary>The progress window runs the compilation and closes itself.</summary>
    Private Shared Sub Progress(ByVal f As Form)
    End Sub
End Class
