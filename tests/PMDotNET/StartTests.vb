Imports Policies_Manual_DotNET

''' <summary>A2/A3: the start behind the licence check, the first run's company details, a new handbook.</summary>
<TestFixture>
Public Class StartTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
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
