Imports Policies_Manual_DotNET

''' <summary>Help › Check for Updates against the update server stand-in, for each of its answers.</summary>
<TestFixture>
Public Class UpdateTests
    Private _server As Process
    Private _data As String

    <TearDown>
    Public Sub Finish()
        PM.Finish()
        If _server IsNot Nothing Then
            If Not _server.HasExited Then _server.Kill()
            _server.WaitForExit()
            _server = Nothing
        End If
        If _data IsNot Nothing Then Directory.Delete(_data, True)
    End Sub

    ''' <summary>
    ''' What the program sends as its assembly and version: My.Application.Info describes the entry
    ''' assembly, which in this run is the test runner.
    ''' </summary>
    Private Shared ReadOnly Program As Reflection.AssemblyName = Reflection.Assembly.GetEntryAssembly().GetName()

    ''' <summary>
    ''' The update server on the port the program's settings name, offering this version of the
    ''' shipped product and edition (Policies Manual, PRO), with the file served for it; while
    ''' another run's server holds the port, it tries again.
    ''' </summary>
    Private Sub StartServer(ByVal offered As Version)
        _data = Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_data)
        File.WriteAllText(Path.Combine(_data, "update.msi"), "update " & offered.ToString())
        File.WriteAllText(Path.Combine(_data, "updates.xml"), "<updates><update product=""Policies Manual"" edition=""PRO"" assembly=""" & Program.Name & """ version=""" &
                          offered.ToString() & """ file=""update.msi"" /></updates>")
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            _server = Process.Start(New ProcessStartInfo("mono", "UpdateServer.exe 8732 """ & Path.Combine(_data, "updates.xml") & """") With {
                .WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            If _server.StandardOutput.ReadLine() IsNot Nothing Then Exit Do
            Assert.Less(clock.ElapsedMilliseconds, 180000, "the update server stand-in did not start")
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    <Test>
    Public Sub WithNoNewerVersionItSaysNoUpdatesAvailable()
        Dim mf As MainForm = PM.StartWithNewHandbook()
        StartServer(Program.Version)
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK))
            mf.CheckForUpdatesToolStripMenuItem.PerformClick()
            Assert.AreEqual("Policies Manual: No updates available.", d.Seen.Single())
        End Using
        Assert.IsFalse(File.Exists(Path.Combine(CommonAppDataProductDir, "ClientUpdater.xml")))
    End Sub

    ''' <summary>The processes that a child run started (their environment names its trace file) and whose command line holds the word.</summary>
    Private Shared Function Started(ByVal trace As String, ByVal word As String) As List(Of Integer)
        Dim found As New List(Of Integer)
        For Each dir As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(Path.Combine(dir, "cmdline")).Contains(word) AndAlso File.ReadAllText(Path.Combine(dir, "environ")).Contains("PM_UPDATE_CHILD=" & trace) Then found.Add(CInt(Path.GetFileName(dir)))
            Catch
            End Try
        Next
        Return found
    End Function

    ''' <summary>
    ''' With a newer version offered, the program writes the updater's settings, starts RestarterPM
    ''' and ends through End, which would end this test run: that part runs in a child process,
    ''' whose program is started before the server (the splash would otherwise offer the update).
    ''' The RestarterPM it starts would look for the settings in the machine's common data folder
    ''' and relaunch this runner: a process named ClientUpdater keeps it waiting until it is
    ''' stopped. The settings the program wrote for the updater are read from the child's folder.
    ''' </summary>
    <Test>
    Public Sub WithANewerVersionItHandsOverToTheUpdaterAndEnds()
        Dim v As Version = Program.Version
        Dim offered As New Version(v.Major, v.Minor, v.Build, v.Revision + 1)
        Dim trace As String = Path.GetTempFileName()
        Dim holder As String = Path.Combine(Path.GetTempPath(), "hold" & Guid.NewGuid().ToString("N"), "ClientUpdater")
        Directory.CreateDirectory(Path.GetDirectoryName(holder))
        Process.Start("ln", "-s /bin/sleep """ & holder & """").WaitForExit()
        Dim hold As Process = Process.Start(New ProcessStartInfo(holder, "600") With {.UseShellExecute = False})
        Dim child As New ProcessStartInfo("mono", "--debug Tests.exe ^Tests.UpdateTests.UpdateChild$") With {
            .WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        child.EnvironmentVariables("PM_UPDATE_CHILD") = trace
        Dim p As Process = Process.Start(child)
        Dim output As New Text.StringBuilder
        AddHandler p.OutputDataReceived, Sub(s, e) output.AppendLine(e.Data)
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Dim restarter As New List(Of Integer)
        Try
            PM.PumpUntil(Function() File.ReadAllText(trace) <> "" OrElse p.HasExited, 60000)
            PM.Root = File.ReadAllText(trace)
            StartServer(offered)
            File.Delete(trace)
            Assert.IsTrue(p.WaitForExit(120000), "the program did not end")
            restarter = Started(trace, "RestarterPM.exe")
        Finally
            For Each id As Integer In restarter
                Process.GetProcessById(id).Kill()
            Next
            hold.Kill()
            Directory.Delete(Path.GetDirectoryName(holder), True)
        End Try
        Assert.AreEqual(1, restarter.Count, "RestarterPM was not started")
        Assert.That(output.ToString(), Does.Not.Contain("passed"), "the program went on after starting the update")

        Dim settings As New Dictionary(Of String, String)
        Dim xml As New Xml.XmlDocument
        xml.Load(Path.Combine(PM.Root, CommonAppDataCompanyName, CommonAppDataProductName, "ClientUpdater.xml"))
        For Each add As Xml.XmlElement In xml.SelectNodes("/configuration/appSettings/add")
            settings(add.GetAttribute("key")) = add.GetAttribute("value")
        Next
        Dim msi As String = Program.Name & "_" & v.ToString() & ".msi"
        Assert.AreEqual("1", settings("Update"))
        Assert.AreEqual("http://127.0.0.1:8732/ProductUpdate/FileUpdates/" & msi, settings("UpdateURL"))
        Assert.AreEqual(Application.StartupPath, settings("BasePath"))
        Assert.AreEqual(Program.Name & ".exe", settings("StartExe"))
    End Sub

    <Test, Explicit>
    Public Sub UpdateChild()
        Dim trace As String = Environment.GetEnvironmentVariable("PM_UPDATE_CHILD")
        If trace Is Nothing Then Assert.Ignore("run by WithANewerVersionItHandsOverToTheUpdaterAndEnds")
        Dim mf As MainForm = PM.StartWithNewHandbook()
        File.WriteAllText(trace, PM.Root)
        PM.PumpUntil(Function() Not File.Exists(trace), 60000)
        Using New Dialogs()
            mf.CheckForUpdatesToolStripMenuItem.PerformClick()
        End Using
    End Sub
End Class
