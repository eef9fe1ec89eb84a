Imports Policies_Manual_DotNET

''' <summary>A2/A3: the start behind the licence check, the first run's company details, a new handbook.</summary>
<TestFixture>
Public Class StartTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>
    ''' A2: the main window's first tick runs the activation check, which the stand-in refuses, and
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
    End Sub
End Class
