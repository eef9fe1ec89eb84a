' Exercises the resource library tab, the mapping of a resource folder, and the writing of
' policies out as RTF files, all through the editor's own menus and controls. Mono's folder
' browser is answered by setting its private selectedPath through reflection (PickFolder), and
' library nodes are opened by calling the tree's private OnClick (Open). NotingExplorer stands in
' for explorer.exe by putting a script first on PATH, and the tests that use it restore PATH
' afterwards. The Update Resource Folder test copies the real Resources folder aside and puts it
' back in its Finally block.
Imports System.Reflection
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>The resource library (Resources\ beside the exe: Leave.rtf, Code of Conduct.pdf), the bundled resources, its mapped folder, and the policies written out as resource RTF files.</summary>
<TestFixture>
Public Class ResourceTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>An answer to Mono's folder browser: that folder chosen (as a click on its node in the tree does), then OK.</summary>
    Private Shared Function PickFolder(ByVal folder As String) As Action(Of Form)
        Return Sub(f)
                   Dim tree As TreeView = Dialogs.Find(Of TreeView)(f, Function(t) True)
                   ' In Mono the dialog's TreeView holds its owning dialog in the private field
                   ' parentDialog, which reflection reads to reach the FolderBrowserDialog.
                   Dim browser As Object = tree.GetType().GetField("parentDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tree)
                   ' Writing the private selectedPath field directly sets the path a click on that
                   ' folder's node would set, so no node needs to exist for it.
                   GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(browser, folder)
                   Dialogs.Click(f, "OK")
               End Sub
    End Function

    ''' <summary>The library node with that text, clicked.</summary>
    Private Shared Sub Open(ByVal mf As MainForm, ByVal text As String)
        ' Only top-level nodes are searched, and First throws when no node has that text.
        mf.TreeControl2.SelectedNode = mf.TreeControl2.Nodes.Cast(Of Node)().First(Function(n) n.Text = text)
        ' The click handler works on the selected node, so the selection is set before OnClick is
        ' raised.
        PM.CallPrivate(mf.TreeControl2, "OnClick", EventArgs.Empty)
    End Sub

    <Test>
    Public Sub TheLibraryShowsAnRtfReadOnlyAndAPdfThroughTheBrowserPage()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        PM.CallPrivate(mf.resourceLibraryPictureBox, "OnClick", EventArgs.Empty)
        Assert.AreEqual(2, mf.TabControl1.SelectedIndex, "the library tab")
        Assert.That(mf.TreeControl2.Nodes.Cast(Of Node)().Select(Function(n) n.Text), Does.Contain("Leave").And.Contain("Code of Conduct"))
        Open(mf, "Leave")
        Assert.That(mf.Tern2.GetTerBuffer(), Does.Contain("Staff take their paid annual leave"))
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK))
            ' Any key, here A, typed in the read-only view must bring up the read-only notice,
            ' which is answered with OK.
            PM.CallPrivate(mf.Tern2, "OnKeyDown", New KeyEventArgs(Keys.A))
            Assert.That(d.Seen(0), Does.Contain("This resource is Read-Only."))
        End Using
        mf.TabControl3.SelectedIndex = 1
        Open(mf, "Code of Conduct")
        Dim page As String = Resources.PdfHtmPath
        Assert.IsTrue(File.Exists(page), "the viewer page")
        ' The node's Tag is a FileInfo, and its full path is what the viewer page must embed.
        Dim pdf As String = CType(mf.TreeControl2.SelectedNode.Tag, FileInfo).FullName
        Assert.That(File.ReadAllText(page), Does.Contain("<EMBED SRC=""" & pdf & """"))
        Assert.IsTrue(File.Exists(pdf))
        ' The side bar's second resource button shows the bundled documents (Resources_BRADANOR\) in the PDF page.
        Using d As New Dialogs()
            ' The button is found by its Tag "Resource 2"; no dialog may appear while the library
            ' reloads.
            Dialogs.Find(Of ButtonWithStyle)(mf, Function(b) "Resource 2".Equals(b.Tag)).PerformClick()
            Dialogs.Pump(100)
            Assert.IsEmpty(d.Seen)
        End Using
        ' The list must be exactly the bundled set, with nothing left over from the library beside
        ' the exe.
        Assert.That(mf.TreeControl2.Nodes.Cast(Of Node)().Select(Function(n) n.Text), [Is].EquivalentTo({"Health and Safety", "Sample Policies"}))
        Open(mf, "Health and Safety")
        Assert.That(File.ReadAllText(Resources.PdfHtmPath), Does.Contain(Path.Combine(Application.StartupPath, "Resources_BRADANOR", "Health and Safety.pdf")))
    End Sub

    <Test>
    Public Sub MapResourceDirectoryKeepsTheFolderInTheSettings()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        Dim folder As String = Path.Combine(PM.Root, "Library")
        ' The folder is made first so the browser's answer names a folder that exists.
        Directory.CreateDirectory(folder)
        Using New Dialogs(PickFolder(folder))
            mf.MapResourceDirectoryToolStripMenuItem.PerformClick()
        End Using
        Dim plain As String = Path.Combine(PM.Root, "Settings.plain.ini")
        ' The settings INI is stored encrypted, so it is decrypted into a plain copy under the
        ' test root before its Resources/Path key is read.
        Assert.IsTrue(clsCommonMod.DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), plain))
        Assert.AreEqual(folder, INIAcc.INIRead(plain, "Resources", "Path", ""))
    End Sub

    <Test>
    Public Sub GenerateResourceRtfFilesWritesEachPolicyInItsHeadingsFolder()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim folder As String = Path.Combine(PM.Root, "Export")
        Directory.CreateDirectory(folder)
        ' PATH is saved before NotingExplorer changes it and is put back once the dialogs are
        ' done.
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH"), explorer As String = NotingExplorer()
        Dim gen As GenerateResRtfFilesForm = Nothing
        ' Three answers: the generate form, whose Generate click is posted so it runs inside the
        ' form's loop; the folder browser; then the done message, set to OK, after which Cancel
        ' closes the generate form.
        Using New Dialogs(Sub(f)
                                   gen = DirectCast(f, GenerateResRtfFilesForm)
                                   gen.BeginInvoke(New Action(AddressOf gen.generateButton.PerformClick))
                               End Sub, PickFolder(folder), Sub(f)
                                                                Assert.AreEqual("Extracting policies done!", Dialogs.MessageOf(f))
                                                                f.DialogResult = DialogResult.OK
                                                                gen.BeginInvoke(New Action(AddressOf gen.cancelButton.PerformClick))
                                                            End Sub)
            mf.GenerateResourceRtfFilesToolStripMenuItem.PerformClick()
        End Using
        Environment.SetEnvironmentVariable("PATH", searchPath)
        ' Output layout is the chosen folder, then the handbook's title, then the heading, then
        ' the policy's name with .rtf.
        Dim leave As String = Path.Combine(folder, "Staff Handbook", "Human Resources", "Leave.rtf")
        Assert.IsTrue(File.Exists(leave), "Leave.rtf in its heading's folder")
        Assert.IsTrue(File.Exists(Path.Combine(folder, "Staff Handbook", "Health and Safety", "Workplace Safety.rtf")))
        Dim tern As New SubSystems.TE.Tern
        tern.ReadTerFile(leave)
        Assert.That(tern.GetTerBuffer(), Does.Contain("Apply for leave in writing"))
        ' Waits up to 5000 ms for the script's .args file, which exists only once the folder has
        ' been shown.
        PM.PumpUntil(Function() File.Exists(explorer & ".args"), 5000)
        Assert.AreEqual(folder, File.ReadAllText(explorer & ".args").Trim(), "the folder shown")
    End Sub

    ''' <summary>Update Resource Folder replaces the library beside the exe by the handbook's policies, then shows it.</summary>
    <Test>
    Public Sub UpdateResourceFolderReplacesTheLibraryByTheHandbooksPolicies()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The real library is copied under the test root first so the Finally block can restore it
        ' however the test ends.
        Dim library As String = Path.Combine(Application.StartupPath, "Resources"), kept As String = Path.Combine(PM.Root, "Resources")
        FileIO.FileSystem.CopyDirectory(library, kept)
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH"), explorer As String = NotingExplorer()
        Try
            Dim gen As GenerateResRtfFilesForm = Nothing
            Using d As New Dialogs(Sub(f)
                                       gen = DirectCast(f, GenerateResRtfFilesForm)
                                       gen.BeginInvoke(New Action(AddressOf gen.generateButton.PerformClick))
                                       ' A 100 ms timer polls until Cancel is enabled and reads
                                       ' "Close", which marks the run as finished, then disposes
                                       ' itself and closes the form.
                                       Dim whenDone As New Timer With {.Interval = 100, .Enabled = True}
                                       AddHandler whenDone.Tick, Sub()
                                                                     If gen.cancelButton.Enabled AndAlso gen.cancelButton.Text = "Close" Then whenDone.Dispose() : gen.cancelButton.PerformClick()
                                                                 End Sub
                                   End Sub, Dialogs.Reply(DialogResult.Yes))
                mf.UpdateResourceFolderToolStripMenuItem.PerformClick()
                ' The second dialog seen must be the deletion warning that the Yes reply answered.
                Assert.That(d.Seen(1), Does.Contain("This will delete all files in Resources folder."), String.Join(" | ", d.Seen))
            End Using
            Assert.IsFalse(File.Exists(Path.Combine(library, "Leave.rtf")), "the old library went")
            Assert.IsTrue(File.Exists(Path.Combine(library, "Human Resources", "Leave.rtf")), "the policies in their headings' folders")
            PM.PumpUntil(Function() File.Exists(explorer & ".args"), 5000)
            ' Mono's argument parsing drops the backslash of the program's "\Resources".
            Assert.AreEqual(Application.StartupPath & "Resources", File.ReadAllText(explorer & ".args"), "the folder shown")
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
            ' The changed library is removed whole and the kept copy put back.
            Directory.Delete(library, True)
            FileIO.FileSystem.CopyDirectory(kept, library)
        End Try
    End Sub

    ''' <summary>Windows' explorer.exe, which shows the folder at the end, stands here as a script put first on the PATH that notes its argument.</summary>
    Private Shared Function NotingExplorer() As String
        Dim explorer As String = Path.Combine(PM.Root, "explorer.exe")
        ' A shell script whose shebang lets it run as a program; printf '%s' writes its first
        ' argument, with no newline, to explorer.exe.args.
        File.WriteAllText(explorer, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & explorer & ".args""" & vbLf)
        ' WaitForExit makes sure the script is executable before anything can launch it.
        Process.Start("chmod", "+x """ & explorer & """").WaitForExit()
        ' The test root is put first on PATH with the Unix ':' separator, so this script is found
        ' before any other explorer.exe.
        Environment.SetEnvironmentVariable("PATH", PM.Root & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return explorer
    End Function
End Class
