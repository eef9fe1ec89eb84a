''' <summary>R1: RestarterPM runs the updater, waits until it has gone, then relaunches the program.</summary>
<TestFixture>
Public Class RestarterTests
    <Test>
    Public Sub RunsTheUpdaterWaitsForItThenRelaunchesTheLastArgument()
        ' The program to relaunch: a script that records how many updaters are still running.
        Dim name As String = "Relaunched" & Guid.NewGuid().ToString("N") & ".exe"
        Dim script As String = Path.Combine(Application.StartupPath, name)
        Dim trace As String = script & ".trace"
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "ps -eo comm | grep -c ClientUpdater > '" & trace & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Try
            Dim clock As Stopwatch = Stopwatch.StartNew()
            RestarterPM.Module1.Main(New String() {"a", "b", name})
            Assert.Greater(clock.ElapsedMilliseconds, 1500, "returned before the updater ended")
            Assert.IsEmpty(Process.GetProcessesByName("ClientUpdater"))
            Dim waited As Stopwatch = Stopwatch.StartNew()
            Do Until File.Exists(trace) AndAlso File.ReadAllText(trace).Trim() <> "" OrElse waited.ElapsedMilliseconds > 10000
                Threading.Thread.Sleep(100)
            Loop
            Assert.AreEqual("0", File.ReadAllText(trace).Trim(), "relaunched while the updater still ran")
        Finally
            File.Delete(script)
            File.Delete(trace)
        End Try
    End Sub
End Class
