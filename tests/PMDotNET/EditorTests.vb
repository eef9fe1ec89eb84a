' Makes a new handbook from the sample template, opens one policy in the editor Tern1, and acts as
' a user would through menus, tool strips and mouse events. OpenPolicy shows the policy tree
' through the sidebar button and selects the named node. The tests then wait for TreeControl1 to
' be enabled again before going on. SelectInView selects text in the RichTextBox inside Tern1 and
' raises a mouse-up event, so the editor takes up the new selection. Results are checked in
' Tern1.Data as RTF, as plain text through TextOf, or as rows read back with PM.Rows.
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>Viewing and editing a policy's text in the editor (Tern1) through the menus, tool strips and the editor's right-click menu.</summary>
<TestFixture>
Public Class EditorTests
    <TearDown>
    Public Sub Finish()
        ' Closes every window and deletes the temporary folder after each test.
        PM.Finish()
    End Sub

    <Test>
    Public Sub SelectingANodeOpensItsTextAndTheArrowsStepThroughItsSiblings()
        Dim mf As MainForm = OpenPolicy("Code of Conduct")
        Assert.That(TextOf(mf), Does.Contain("All staff act honestly"))
        Assert.AreEqual("Code of Conduct", mf.policyTextBox.Text)

        mf.goForwardToolStripButton.PerformClick()
        ' The tests take TreeControl1 being enabled again as the sign that the next policy has
        ' loaded.
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        ' Forward steps to the next sibling in the sample tree, Leave.
        Assert.AreEqual("Leave", mf.policyTextBox.Text)
        Assert.That(TextOf(mf), Does.Contain("Employees take annual, personal and other leave"))

        mf.goBackwardToolStripButton.PerformClick()
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        Assert.That(TextOf(mf), Does.Contain("All staff act honestly"))
    End Sub

    <Test>
    Public Sub AnAcceptedPolicyIsReadOnlyUntilItsStatusChanges()
        Dim mf As MainForm = OpenPolicy("Code of Conduct")
        Assert.AreEqual("Accepted", mf.statusComboBox.Text)
        Assert.IsTrue(mf.Tern1.ReadOnlyMode)
        ' Two OK answers: one for the message that Undo gives, and one for the message that the
        ' key press gives.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.OK), Dialogs.Reply(DialogResult.OK))
            mf.UndoToolStripMenuItem.PerformClick()
            ' The key press is raised directly on the on-screen view, as typing would.
            PM.CallPrivate(View(mf), "OnKeyDown", New KeyEventArgs(Keys.A))
            ' Time for the second message to be shown and answered before Seen is checked.
            Dialogs.Pump(300)
            Assert.That(d.Seen(0), Does.Contain("not applicable in ReadOnly text"))
            Assert.That(d.Seen(1), Does.Contain("Read-Only because its status is 'Accepted'"))
        End Using

        SetStatus(mf, "In Progress")
        Assert.IsFalse(mf.Tern1.ReadOnlyMode)
        mf.SaveToolStripMenuItem.PerformClick()
        ' In Progress is stored as StatusID 2 once the policy is saved.
        Assert.AreEqual(2, CInt(PM.Rows(mf.PMFile.PmFilePath, "SELECT StatusID FROM PolicyTree WHERE PolicyName = 'Code of Conduct'").Rows(0)(0)))
    End Sub

    <Test>
    Public Sub TheEditAndRightClickMenusCutPasteUndoRedoAndSelectAll()
        Dim mf As MainForm = OpenEditablePolicy()
        ' A length of 8 covers exactly the word "honestly".
        SelectInView(mf, "honestly", 8)
        mf.CutToolStripMenuItem.PerformClick()
        ' The cut removes the word and leaves the comma after it.
        Assert.That(TextOf(mf), Does.Contain("act , treat"))
        Assert.AreEqual("honestly", Clipboard.GetText())

        ' A length of 0 puts the caret just before "To set out" and selects nothing.
        SelectInView(mf, "To set out", 0)
        ' A right click at (20, 20) in Tern1 opens its context menu.
        RightClick(mf)
        Assert.IsTrue(mf.Tern1ContextMenuStrip.Visible)
        mf.PasteContextMenuItem.PerformClick()
        Assert.That(TextOf(mf), Does.Contain("honestlyTo set out"))

        mf.UndoToolStripMenuItem.PerformClick()
        ' Undo brings back the paragraph break before "To set out".
        Assert.That(TextOf(mf), Does.Contain(vbLf & "To set out"))
        mf.RedoContextMenuItem.PerformClick()
        Assert.That(TextOf(mf), Does.Contain("honestlyTo set out"))

        SelectInView(mf, "honestly", 8)
        mf.CopyContextMenuItem.PerformClick()
        mf.SelectAllContextMenuItem.PerformClick()
        ' Select All's selection equals the whole text once CRLF line ends are made LF and
        ' trailing whitespace is trimmed on both sides.
        Assert.AreEqual(TextOf(mf).TrimEnd(), mf.Tern1.TerGetTextSel().Replace(vbCrLf, vbLf).TrimEnd())
        ' The context menu was opened by the right click above and is closed here.
        mf.Tern1ContextMenuStrip.Close()
    End Sub

    <Test>
    Public Sub TheFormatToolStripAndTheFontDialogFormatTheSelectionAndTheSaveKeepsIt()
        Dim mf As MainForm = OpenEditablePolicy()
        SelectInView(mf, "honestly", 8)
        mf.FontToolStripComboBox.SelectedItem = "DejaVu Serif"
        ' Setting the item alone is not enough; OnDropDownClosed is raised, as closing the list
        ' would.
        PM.CallPrivate(mf.FontToolStripComboBox, "OnDropDownClosed", EventArgs.Empty)
        ' RTF sizes are in half-points, so 14 points shows up as \fs28 in the saved text.
        mf.SizeToolStripComboBox.SelectedIndex = mf.SizeToolStripComboBox.FindStringExact("14")
        PM.CallPrivate(mf.SizeToolStripComboBox, "OnDropDownClosed", EventArgs.Empty)
        mf.BoldToolStripButton.PerformClick()
        mf.ItalicToolStripButton.PerformClick()
        mf.UnderlineToolStripButton.PerformClick()

        ' Six characters select "To set".
        SelectInView(mf, "To set out", 6)
        Using d As New Dialogs(Dialogs.Fill(Sub(f)
                                                ' The font dialog's controls are found by their text
                                                ' or their items: the Strikethrough box and the size
                                                ' list that holds "16".
                                                Dialogs.Find(Of CheckBox)(f, Function(c) c.Text = "Strikethrough").Checked = True
                                                Dialogs.Find(Of ListBox)(f, Function(c) c.Items.Contains("16")).SelectedItem = "16"
                                            End Sub, "OK"))
            mf.FontToolStripMenuItem.PerformClick()
        End Using
        ' 16 points is \fs32 in half-points.
        Assert.That(mf.Tern1.TerGetRtfSel(), Does.Contain("\fs32\strike"))

        ' Yes answers the save question.
        Using d As New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.SaveToolStripMenuItem.PerformClick()
        End Using
        ' Row 4 holds this policy's text in the sample template.
        Dim row As DataRow = PM.Rows(mf.PMFile.PmFilePath, "SELECT * FROM PolicyText WHERE PolicyTreeID = 4").Rows(0)
        Assert.That(CStr(row("Description")), Does.Contain("DejaVu Serif;").And.Contain("\fs28\b\i\ul\cf1 honestly}"))
        Assert.That(CStr(row("Purpose")), Does.Contain("\fs32\strike\cf1 To set}"))
        ' The flag records that the body text carries the user's own formatting.
        Assert.IsTrue(CBool(row("BodyTextStyleModified")))
    End Sub

    <Test>
    Public Sub AlignmentIndentListsTheParagraphDialogAndTheStyleListFormatParagraphs()
        Dim mf As MainForm = OpenEditablePolicy()
        SelectInView(mf, "To set out", 0)
        mf.CenterToolStripButton.PerformClick()
        ' Center plus one indent step give \qc\li360, an indent of 360 twips, which is a quarter
        ' inch.
        mf.IncIndentToolStripButton.PerformClick()
        SelectInView(mf, "This policy applies", 0)
        mf.NumberingToolStripButton.PerformClick()
        SelectInView(mf, "1. Read", 0)
        mf.BulletsToolStripMenuItem.PerformClick()
        SelectInView(mf, "All staff", 0)
        Using d As New Dialogs(Dialogs.Fill(Sub(f)
                                                DirectCast(f, frmParagraph).AlignComboBox.SelectedItem = "Right"
                                                ' 12 points before the paragraph is \sb240, since a
                                                ' point is 20 twips.
                                                DirectCast(f, frmParagraph).BeforeNumericUpDown.Value = 12
                                            End Sub, "OK"))
            mf.ParagraphToolStripMenuItem.PerformClick()
        End Using
        Dim rtf As String = mf.Tern1.Data
        Assert.That(rtf, Does.Contain("\pard\qc\li360{\f0\fs22\cf1 To set out"))
        Assert.That(rtf, Does.Contain("{\listtext 1.\tab}{\f0\fs22\cf1 This policy applies"))
        Assert.That(rtf, Does.Contain("{\listtext \u8226?\tab}{\f0\fs22\cf1 1. Read"))
        Assert.That(rtf, Does.Contain("\pard\qr\sb240{\f0\fs22\cf1 All staff"))

        ' With no answers queued, a message box is cancelled but recorded, so Seen shows that
        ' exactly one of the two style choices is refused.
        Using d As New Dialogs()
            SelectInView(mf, "2. Raise", 0)
            ChooseStyle(mf, "ProtectedFieldStyle")
            SelectInView(mf, "ope" & vbLf, 0)
            ChooseStyle(mf, "Normal")
            Dialogs.Pump(200)
            Assert.That(d.Seen.Single(), Does.EndWith(": This style cannot be applied."))
        End Using
        ' "2. Raise" ends up justified, and Scope ends up in plain Normal formatting.
        Assert.That(mf.Tern1.Data, Does.Contain("\pard\qj{\f0\fs22\cf1 2. Raise").And.Contain("\pard{\f0\fs22 Scope}"))

        ' The ¶ button shows a mark at each paragraph's end, on screen only, and hides them again.
        mf.ToolStripBtnParagraph.PerformClick()
        ' ChrW(182) is the pilcrow mark; the wait ends once the view shows it.
        PM.PumpUntil(Function() View(mf).Text.Contains(ChrW(182)), 5000)
        Assert.That(View(mf).Text, Does.Contain("Scope" & ChrW(182) & vbLf))
        ' With the marks showing, selecting three characters still gives exactly "All".
        SelectInView(mf, "All staff", 3)
        Assert.AreEqual("All", mf.Tern1.TerGetTextSel())
        ' TextOf reads Tern1.Data, so the marks shown on screen do not appear in it.
        Assert.That(TextOf(mf), Does.Not.Contain(ChrW(182)))
        mf.ToolStripBtnParagraph.PerformClick()
        PM.PumpUntil(Function() Not View(mf).Text.Contains(ChrW(182)), 5000)
        Assert.That(View(mf).Text, Does.Contain("Scope" & vbLf))
    End Sub

    <Test>
    Public Sub InsertPageBreakFileAndPictureGoInAtTheCaret()
        Dim mf As MainForm = OpenEditablePolicy()
        Dim rtfFile As String = Path.Combine(PM.Root, "extra.rtf")
        ' A one-paragraph RTF file to insert at the caret.
        File.WriteAllText(rtfFile, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs22 Inserted from a file.\par}")
        ' A 20 by 10 pixel PNG in its own pictures folder.
        Dim png As String = Path.Combine(Directory.CreateDirectory(Path.Combine(PM.Root, "pictures")).FullName, "logo.png")
        Using b As New Bitmap(20, 10)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        SelectInView(mf, "To set out", 0)
        mf.PageBreakToolStripMenuItem.PerformClick()
        ' The page break shows up as \pagebb on the paragraph that starts at the caret.
        Assert.That(mf.Tern1.Data, Does.Contain("\pagebb{\f0\fs22\cf1 To set out"))
        Using New Dialogs(PickFileIn(rtfFile))
            mf.FileToolStripMenuItem1.PerformClick()
        End Using
        Using New Dialogs(PickFileIn(png))
            mf.PictureToolStripMenuItem.PerformClick()
        End Using
        ' At 15 twips per pixel (96 dpi), 20 pixels give \picwgoal300 and 10 pixels give
        ' \pichgoal150.
        Assert.That(mf.Tern1.Data, Does.Contain("Inserted from a file.").And.Contain("{\pict\pngblip\picwgoal300\pichgoal150"))
    End Sub

    ''' <summary>
    ''' Only the web address is handed on, as an http address. Mono's Process.Start runs it as a
    ''' program, a path in the working folder, where a script that notes it stands (PM.NotingScript);
    ''' any other target handed on would find no program and throw.
    ''' </summary>
    <Test>
    Public Sub DoubleClickingALinkOpensOnlyAWebAddress()
        Dim mf As MainForm = OpenEditablePolicy()
        SelectInView(mf, "To set out", 0)
        ' Two links at the caret: a UNC path to a file, and a bare web name.
        mf.Tern1.TerInsertHyperlink("the files", "\\server\policies\manual.doc", 0)
        mf.Tern1.TerInsertHyperlink("our site", "www.example.com", 0)
        Dim noted As String = PM.NotingScript(Path.Combine(Directory.CreateDirectory(Path.Combine(PM.Root, "http:")).FullName, "www.example.com"))
        Dim folder As String = Environment.CurrentDirectory
        ' The relative target resolves under Root only while Root is the working folder; the
        ' Finally block puts the old folder back for later tests.
        Environment.CurrentDirectory = PM.Root
        Try
            FollowLink(mf, "the files")
            FollowLink(mf, "our site")
        Finally
            Environment.CurrentDirectory = folder
        End Try
        ' The script writes a .part file and then renames it, so once the noted file exists its
        ' content is complete.
        PM.PumpUntil(Function() File.Exists(noted), 5000)
        Assert.AreEqual(Path.Combine(PM.Root, "http://www.example.com"), File.ReadAllText(noted))
    End Sub

    <Test>
    Public Sub TheZoomListAndANarrowerWindowZoomTheEditor()
        Dim mf As MainForm = OpenPolicy("Code of Conduct")
        mf.ZoomToolStripComboBox.SelectedItem = "150%"
        PM.CallPrivate(mf.ZoomToolStripComboBox, "OnDropDownClosed", EventArgs.Empty)
        ' The zoom is read back through TerSetZoom(-2).
        Assert.AreEqual(150, mf.Tern1.TerSetZoom(-2))

        PM.CallPrivate(mf, "OnActivated", EventArgs.Empty)
        ' At a width of 700 the editor zooms to 65% and the zoom list shows the same value.
        mf.Width = 700
        Assert.AreEqual(65, mf.Tern1.TerSetZoom(-2))
        Assert.AreEqual("65%", mf.ZoomToolStripComboBox.Text)
    End Sub

    <Test>
    Public Sub ThePageStyleListRestylesThePolicyAndApplyItDropsTheUsersFormatting()
        Dim mf As MainForm = OpenPolicy("Code of Conduct")
        mf.styleListToolStripComboBox.SelectedItem = "Elegant"
        ' Raised, as closing the list would, so the chosen page style is applied.
        PM.CallPrivate(mf.styleListToolStripComboBox, "OnDropDownClosed", EventArgs.Empty)
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        ' The Elegant style brings its own font table entry and a larger, bold, protected heading.
        Assert.That(mf.Tern1.Data, Does.Contain("{\f0\fnil Calibri;}").And.Contain("{\f0\fs28\b\protect\cf1 Description}"))

        SetStatus(mf, "In Progress")
        SelectInView(mf, "honestly", 8)
        mf.BoldToolStripButton.PerformClick()
        ' Yes answers the save question that leaving the changed policy asks.
        Using New Dialogs(Dialogs.Reply(DialogResult.Yes))
            mf.goForwardToolStripButton.PerformClick()
            PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        End Using
        mf.goBackwardToolStripButton.PerformClick()
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        ' Panel5 appears on return because the policy now holds the user's own formatting.
        Assert.IsTrue(mf.Panel5.Visible, "the Apply it bar")

        mf.applyItButton.PerformClick()
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        Assert.IsFalse(mf.Panel5.Visible)
        ' After Apply it, the word carries no bold and the paragraph uses the style's font.
        Assert.That(mf.Tern1.Data, Does.Contain("{\f1\fs22\cf1 All staff act honestly, treat"))
        ' The saved flag for the user's formatting is cleared.
        Assert.IsFalse(CBool(PM.Rows(mf.PMFile.PmFilePath, "SELECT BodyTextStyleModified FROM PolicyText WHERE PolicyTreeID = 4").Rows(0)(0)))
    End Sub

    <Test>
    Public Sub PageSetupTurnsThePageAndSetsItsMargins()
        Dim mf As MainForm = OpenEditablePolicy()
        Using New Dialogs(Dialogs.Fill(Sub(f)
                                           Dim p As frmPageSetup = DirectCast(f, frmPageSetup)
                                           ' The landscape button's click handler is protected and
                                           ' is raised through reflection.
                                           PM.CallPrivate(p.LandscapeButtonWithStyle, "OnClick", EventArgs.Empty)
                                           p.LeftMNumericUpDown.Value = 3
                                       End Sub, "OK"))
            mf.PageSetupToolStripMenuItem.PerformClick()
        End Using
        ' The paper is 11 by 8.5 inches in twips (15840 by 12240), long side across. The left
        ' margin of 3 gives margl1701, which is 3 × 567 twips per centimetre.
        Assert.That(mf.Tern1.Data, Does.Contain("\landscape\paperw15840\paperh12240\margl1701\margr1050"))
    End Sub

    <Test>
    Public Sub AJustifiedParagraphShowsFromTheLeftEdgeAndIsSavedJustified()
        Dim mf As MainForm = OpenEditablePolicy()
        SelectInView(mf, "All staff", 0)
        Assert.IsTrue(mf.JustifyToolStripButton.Checked)
        ' A justified paragraph shows as left-aligned in the on-screen view.
        Assert.AreEqual(HorizontalAlignment.Left, View(mf).SelectionAlignment)

        SelectInView(mf, "To set out", 0)
        mf.CenterToolStripButton.PerformClick()
        SelectInView(mf, "To set out", 0)
        Assert.AreEqual(HorizontalAlignment.Center, View(mf).SelectionAlignment)
        mf.JustifyToolStripButton.PerformClick()
        SelectInView(mf, "To set out", 0)
        Assert.AreEqual(HorizontalAlignment.Left, View(mf).SelectionAlignment)
        ' In the document data the paragraph is stored as justified (\qj).
        Assert.That(mf.Tern1.Data, Does.Contain("\pard\qj{\f0\fs22\cf1 To set out"))
    End Sub

#Region "helpers"
    ''' <summary>A new handbook from the sample template, its tree shown through the sidebar, the named node opened.</summary>
    Private Shared Function OpenPolicy(ByVal name As String) As MainForm
        Dim mf As MainForm = PM.StartWithNewHandbook("Staff Handbook", True)
        ' The sidebar button is found by its Tag; calling Equals on the literal makes a null Tag
        ' simply not match.
        Dim bar As ButtonWithStyle = Dialogs.Find(Of ButtonWithStyle)(mf, Function(b) "Policy Tree".Equals(b.Tag))
        PM.CallPrivate(bar, "OnClick", EventArgs.Empty)
        ' Setting SelectedNode loads the node, and the wait below covers the load.
        mf.TreeControl1.SelectedNode = PM.FindNode(mf.TreeControl1.Nodes, name)
        PM.PumpUntil(Function() mf.TreeControl1.Enabled, 5000)
        Return mf
    End Function

    ''' <summary>The sample's "Code of Conduct", its status set to In Progress so that it can be edited.</summary>
    Private Shared Function OpenEditablePolicy() As MainForm
        Dim mf As MainForm = OpenPolicy("Code of Conduct")
        SetStatus(mf, "In Progress")
        Return mf
    End Function

    Private Shared Sub SetStatus(ByVal mf As MainForm, ByVal status As String)
        mf.statusComboBox.SelectedItem = status
        ' Raised, as closing the list would, so the new status is applied.
        PM.CallPrivate(mf.statusComboBox, "OnDropDownClosed", EventArgs.Empty)
    End Sub

    ''' <summary>The editor's on-screen view, where the user types, selects and clicks.</summary>
    Private Shared Function View(ByVal mf As MainForm) As RichTextBox
        ' Tern1's first child control is the RichTextBox that shows the text.
        Return DirectCast(mf.Tern1.Controls(0), RichTextBox)
    End Function

    ''' <summary>Selects, as the mouse does, length characters from the first place the text is found.</summary>
    Private Shared Sub SelectInView(ByVal mf As MainForm, ByVal text As String, ByVal length As Integer)
        ' Lets pending work and redraws finish before the selection is made.
        Dialogs.Pump(150)
        ' If the text is not found, IndexOf returns -1 and Select throws for the negative start.
        View(mf).Select(View(mf).Text.IndexOf(text), length)
        ' A left-button mouse-up at (0, 0) lets the editor take up the new selection as if the
        ' mouse had made it.
        PM.CallPrivate(View(mf), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ''' <summary>Dialogs.PickFile, first in the test's folder: Mono's open dialog starts on a desktop folder that does not exist here and refuses a path typed there (and it draws thumbnails of the pictures in the folder it shows, on a thread that fails once the dialog has closed).</summary>
    Friend Shared Function PickFileIn(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   ' The first answer moves the dialog to Root, and the second picks the file
                   ' there; the order matters.
                   Dialogs.PickFile(PM.Root)(f)
                   Dialogs.PickFile(file)(f)
               End Sub
    End Function

    Private Shared Sub ChooseStyle(ByVal mf As MainForm, ByVal style As String)
        mf.StyleToolStripComboBox.SelectedItem = style
        PM.CallPrivate(mf.StyleToolStripComboBox, "OnDropDownClosed", EventArgs.Empty)
    End Sub

    ''' <summary>Double-clicks the link's text.</summary>
    Private Shared Sub FollowLink(ByVal mf As MainForm, ByVal text As String)
        SelectInView(mf, text, 0)
        ' The caret sits at the link's start when the double-click is raised.
        PM.CallPrivate(View(mf), "OnDoubleClick", EventArgs.Empty)
    End Sub

    Private Shared Sub RightClick(ByVal mf As MainForm)
        ' A right-button click at (20, 20) in Tern1's own coordinates.
        PM.CallPrivate(mf.Tern1, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 20, 20, 0))
    End Sub

    ''' <summary>The text of the editor's document, its paragraphs ended by line feeds.</summary>
    Friend Shared Function TextOf(ByVal mf As MainForm) As String
        ' A separate Tern instance gets a copy of the data, so the editor's own selection and view
        ' are left alone.
        Dim t As New SubSystems.TE.Tern
        t.Data = mf.Tern1.Data
        t.TerCommand(625)
        ' CRLF line ends are made LF so the tests can match text across paragraphs.
        Return t.TerGetTextSel().Replace(vbCrLf, vbLf)
    End Function
#End Region
End Class
