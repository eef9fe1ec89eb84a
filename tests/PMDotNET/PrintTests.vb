Imports Policies_Manual_DotNET

''' <summary>The compiled handbook exported to RTF and PDF, printed and previewed.</summary>
<TestFixture>
Public Class PrintTests
    <TearDown>
    Public Sub Finish()
        PM.Finish()
    End Sub

    ''' <summary>The text of a PDF file as poppler's pdftotext reads it, pages ended by form feeds.</summary>
    Friend Shared Function PdfText(ByVal pdf As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    ''' <summary>The sample handbook compiled whole into the editor, with the compile dialog's defaults.</summary>
    Private Shared Function StartCompiled() As MainForm
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        Dim compile As Action(Of Form) = Sub(f)
                                             For i As Integer = 1 To 5
                                                 DirectCast(f, CompileHandbookForm).nextButton.PerformClick()
                                             Next
                                         End Sub
        Using New Dialogs(compile, Sub(progress)
                                   End Sub)
            mf.compileHandbookToolStripButton.PerformClick()
        End Using
        Return mf
    End Function

    ''' <summary>The export dialog and then the save dialog, for RTF or PDF.</summary>
    Private Shared Sub Export(ByVal mf As MainForm, ByVal pdf As Boolean, ByVal file As String)
        Dim choose As Action(Of Form) = Sub(f)
                                            Dim x As ExportTocWinForm = DirectCast(f, ExportTocWinForm)
                                            x.rdoPDF.Checked = pdf
                                            x.rdoRTF.Checked = Not pdf
                                        End Sub
        Using New Dialogs(Dialogs.Fill(choose, "OK"), Dialogs.PickFile(file))
            mf.ExportHandbookToolStripButton.PerformClick()
        End Using
    End Sub

    <Test>
    Public Sub ExportWritesTheCompiledHandbookToRtfAndToPdf()
        Dim mf As MainForm = StartCompiled()
        Dim rtf As String = Path.Combine(PM.Root, "Handbook.rtf")
        Export(mf, False, rtf)
        Dim text As String = File.ReadAllText(rtf)
        Assert.That(text, Does.StartWith("{\rtf1"))
        Assert.That(text, Does.Contain("Raise any concern with your supervisor"))
        Assert.That(text, Does.Contain("Workplace Safety"))

        Dim pdf As String = Path.Combine(PM.Root, "Handbook.pdf")
        Export(mf, True, pdf)
        text = PdfText(pdf)
        Assert.That(text, Does.Contain("Table of Contents"))
        Assert.That(text, Does.Contain("2. Raise any concern with your supervisor."))
        Assert.That(text, Does.Contain("Follow safety signs and instructions."))
    End Sub

    ''' <summary>
    ''' The print dialog's choice of the PDF995 printer (its output file set first, as its own
    ''' settings do) makes the printed pages a file to read; the preview lays out the same pages.
    ''' </summary>
    <Test>
    Public Sub PrintAndPreviewTheCompiledHandbookGiveItsPages()
        Dim mf As MainForm = StartCompiled()
        Dim printed As String = Path.Combine(PM.Root, "Printed.pdf")
        INIAcc.INIWrite(mf.PDF995SettingsFile(), "Parameters", "Output File", printed)
        Dim pick As Action(Of Form) = Sub(f) Dialogs.Find(Of ComboBox)(f, Function(c) True).SelectedItem = "PDF995"
        Using d As New Dialogs(Dialogs.Fill(pick, "OK"))
            mf.PrintToolStripMenuItem.PerformClick()
            Assert.AreEqual("Print: Print", d.Seen.Single())
        End Using
        Dim text As String = PdfText(printed)
        Dim printedPages() As String = text.Split(ChrW(12))
        ' The contents on the page after the cover; headings numbered on through the handbook, each on the page the contents give.
        Assert.That(printedPages(1), Does.Contain("Table of Contents").And.Contain("Leave 5").And.Contain("Health and Safety 6"))
        Assert.That(printedPages(4), Does.Contain("1.2 Leave"))
        Assert.That(printedPages(5), Does.Contain("2 Health and Safety"))
        Assert.That(printedPages(6), Does.Contain("2.1 Workplace Safety"))
        Assert.That(text, Does.Contain("Copyright. All Rights Reserved. Acme Pty Ltd - Page 8"))

        mf.PrintPreviewToolStripMenuItem.PerformClick()
        Dim pages As FlowLayoutPanel = mf.Tern1.Controls.OfType(Of FlowLayoutPanel)().Single()
        Assert.AreEqual(text.Split(ChrW(12)).Length - 1, pages.Controls.OfType(Of PictureBox)().Count())
    End Sub
End Class
