Imports Policies_Manual_DotNET

''' <summary>The start behind the licence check, the first run's company details, a new handbook.</summary>
<TestFixture>
Public Class StartTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>
    ''' The main window's first tick runs the activation check, which the stand-in refuses, and
    ''' the program ends there. It ends the process, so it runs in a child process.
    ''' </summary>
    <Test>
    Public Sub TheLicenceCheckRefusesAndTheProgramEnds()
        Dim trace As String = Path.GetTempFileName()
        Dim child As New ProcessStartInfo("mono", "--debug Tests.exe ^Tests.StartTests.LicenceCheckChild$") With {
            .WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        child.EnvironmentVariables("PM_LICENCE_CHILD") = trace
        Dim p As Process = Process.Start(child)
        p.BeginErrorReadLine()
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Assert.AreEqual("main window shown", File.ReadAllText(trace), "the program went on past the check")
        Assert.That(output, Does.Not.Contain("passed"))
        File.Delete(trace)
    End Sub

    <Test, Explicit>
    Public Sub LicenceCheckChild()
        Dim trace As String = Environment.GetEnvironmentVariable("PM_LICENCE_CHILD")
        If trace Is Nothing Then Assert.Ignore("run by TheLicenceCheckRefusesAndTheProgramEnds")
        Dim mf As MainForm = PM.Launch()
        File.WriteAllText(trace, "main window shown")
        mf.Timer1.Enabled = True
        Dialogs.Pump(10000)
        File.AppendAllText(trace, ", then the program went on")
    End Sub

    <Test>
    Public Sub FirstRunSavesTheCompanyDetailsThenCreatesANewHandbook()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        Assert.IsNotNull(mf.PMFile, "the handbook is open")
        Assert.IsTrue(File.Exists(Path.Combine(PM.Root, "Staff Handbook.pm")))
        Assert.AreEqual("Acme Pty Ltd", GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"))
        Assert.AreEqual("Staff Handbook", mf.TreeControl1.Nodes(0).Text)
        Assert.That(String.Join(" | ", PM.Seen), Does.Not.Contain("auto translator"))
        Assert.IsTrue(mf.PMFile.Database.CheckIfTableExists("PolicyText"), "the handbook tables are created")
        Dim empDb As New clsDatabase(Path.Combine(mf.PMFile.EmployeeDbFilePath, mf.PMFile.EmployeeDbFileName), "ADMIN", "")
        Assert.AreEqual(1, empDb.ExecuteReader("SELECT * FROM EmployeeTree WHERE LastName = 'Smith'").Rows.Count)
    End Sub

    ''' <summary>File › New from the sample template, on the employee database already there: the copy is named after its file and its policies are stamped.</summary>
    <Test>
    Public Sub NewFromTheSampleTemplateIsNamedAfterItsFileAndStamped()
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook")
        Using d As New Dialogs(PM.NewHandbook("Safety Manual", True), Dialogs.Fill(Sub(f) DirectCast(f, ChooseEmployeeDatabaseForm).RadioButton2.Checked = True, "OK"))
            mf.NewToolStripMenuItem.PerformClick()
        End Using
        Assert.AreEqual("Safety Manual", mf.TreeControl1.Nodes(0).Text)
        Assert.AreEqual(2, mf.TreeControl1.Nodes(0).Nodes.Count)
        Dim policies As DataTable = mf.PMFile.Database.ExecuteReader("SELECT CreatedBy FROM PolicyTree WHERE NodeType = 'Policy'")
        Assert.AreEqual({"Ann Smith", "Ann Smith", "Ann Smith"}, policies.Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
    End Sub
End Class
