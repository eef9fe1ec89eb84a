Imports System.IO
Imports System.Text

Imports System.Drawing.Printing

''' <summary>
''' Holds the state of one compilation run and does its work in the RunCompilation handlers. That
''' state covers the header, footer and page-number settings, where details go, the page style id,
''' the TOC anchor and the RTF being built. Each public Compile method only prepares the main window
''' and opens a progress dialog. The matching RunCompilation handler then reads the settings, walks
''' the policy tree and assembles the output.
''' </summary>
Public Class Handbook

#Region "Variables"

    ''' <summary>
    ''' When True, 1000 is added to the page style id before traversal. PrintTreeNode2A sees a value
    ''' above 1000, removes the offset again and then leaves the BodyText page style off the
    ''' RTF-sourced blocks (description, purpose, scope, procedure), so the RTF keeps its own
    ''' formatting.
    ''' </summary>
    Public FlgUseDocFormat As Boolean = False

    ''' <summary>
    ''' Drives the RTF and HTML builds. It is declared WithEvents so its RunCompilation event
    ''' reaches _progressBarForm_RunCompilation. A new instance is created on every Compile call,
    ''' which rewires the handler to the new dialog.
    ''' </summary>
    Private WithEvents _progressBarForm As ProgressBarForm
    ''' <summary>
    ''' Separate dialog for the e-mail build. Its RunCompilation event runs
    ''' _progressBarFormToEmail_RunCompilation instead of the shared RTF/HTML handler.
    ''' </summary>
    Private WithEvents _progressBarFormToEmail As ProgressBarForm

    Private _mainForm As MainForm
    ''' <summary>
    ''' Assigned only in CompileToHTML. It selects the HTML branch of
    ''' _progressBarForm_RunCompilation and, in PrintTreeNode2A (through ToHtml), suppresses the TOC
    ''' and amendment table on the top-level node.
    ''' </summary>
    Private _toHtml As Boolean

    ''' <summary>
    ''' Target folder for the HTML export. Paths are built by appending a backslash and a file name,
    ''' so it is expected without a trailing separator.
    ''' </summary>
    Private _selPathToHTML As String

    ''' <summary>
    ''' Writer for left.html. It is opened in the HTML branch, exposed through LeftHtml to the
    ''' PolicyTree that receives this instance as HandBook, and closed and set back to Nothing in
    ''' the handler's Finally block.
    ''' </summary>
    Private _leftHtml As IO.StreamWriter = Nothing


    ''' <summary>
    ''' Numeric values let the header and footer flags be stored in RepHDRFTR and tested with a
    ''' single comparison against Yes.
    ''' </summary>
    Private Enum HTRFTRShow              'hdr or ftr
        Yes = 1
        No = 0
    End Enum

    ''' <summary>
    ''' The numbers match the integers stored in the DetailsLoc column of HDRFTRPgNum row 3;
    ''' GetDetailsLoc maps 1 to 4 onto these members one to one.
    ''' </summary>
    Public Enum DetailsLoc               'details location
        AfterPolicyHeader = 1
        AfterPolicyRef = 2
        AfterProcedure = 3
        DontInclude = 4
    End Enum

    ''' <summary>
    ''' Flags read from HDRFTRPgNum rows 5 and 6 and handed to PolicyTree.IncludeFields before
    ''' traversal.
    ''' </summary>
    Public Structure PolicyFields        'details local
        Dim Tags As Boolean
        Dim Approvedby As Boolean
    End Structure

#End Region

    ''' <summary>
    ''' Points at the main form's editor for the length of a run. It is WithEvents because
    ''' TerMergeFields raises MergeData on it, and _tern1_MergeData answers that event.
    ''' </summary>
    Private WithEvents _tern1 As SubSystems.TE.Tern

    ''' <summary>
    ''' Reset to False at the start of CompileToEmail. It becomes True only when SaveTerFile reports
    ''' success in the e-mail handler, so callers read it after CompileToEmail returns.
    ''' </summary>
    Public ReadOnly Property IsDraftingSuccessful() As Boolean
        Get
            Return _isDraftingSuccessful
        End Get
    End Property

    Private _isDraftingSuccessful As Boolean

    Public ReadOnly Property SelPathToHTML() As String
        Get
            Return _selPathToHTML
        End Get

    End Property

    ''' <summary>
    ''' Lets the tree traversal write entries into left.html between the head written by
    ''' BuildUpLeftHtm_1 and the tail written by BuildUpLeftHtm_2. It is Nothing outside an HTML
    ''' run.
    ''' </summary>
    Public ReadOnly Property LeftHtml() As IO.StreamWriter
        Get
            Return _leftHtml
        End Get

    End Property

    Public ReadOnly Property ToHtml() As Boolean
        Get
            Return _toHtml
        End Get
    End Property


    ''' <summary>
    ''' Must be set before any Compile method is called. Every method here dereferences _mainForm
    ''' without a null check, so a missing form ends up in the Catch blocks as an error message.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property


    ''' <summary>
    ''' Filled by GetHeaderFooterConfig. Text holds the configured InsText plus, depending on
    ''' CompanyFormat, a space and a company or consultant name, and InsertHDR_FTR writes it
    ''' unchanged.
    ''' </summary>
    Private Structure RepHDRFTR      'replace header footer
        Dim Show As HTRFTRShow
        Dim Text As String
    End Structure

    ''' <summary>
    ''' When True, the top-level node gets the manual version-control table (PrintAmendmentTable)
    ''' ahead of the TOC anchor. This applies to RTF builds only.
    ''' </summary>
    Public Property isIncludeAmendment() As Boolean

    ''' <summary>
    ''' When True, GetAmendmentData writes a new version row to the Ammendment table before the
    ''' table is printed, so every such compile adds one version.
    ''' </summary>
    Public Property isAddingAmendmentVer() As Boolean

#Region "Compile"

    ''' <summary>
    ''' Starts the e-mail draft. The work runs in _progressBarFormToEmail_RunCompilation for the
    ''' dialog shown here, and the outcome is reported through IsDraftingSuccessful rather than a
    ''' return value.
    ''' </summary>
    Public Sub CompileToEmail()

        Try
            ' Cleared first so that a success left over from an earlier run is not reported if
            ' this run fails.
            _isDraftingSuccessful = False
            _mainForm.TabControl1.SelectedIndex = 3  'Deactivate TabHandbook

            _mainForm.DockingManager.HideAllContents()

            _mainForm.PolicyTree.CurPolicyTreeId = 0

            ' A fresh dialog each time. Assigning the WithEvents field detaches the handler from
            ' any previous instance and attaches it to this one.
            _progressBarFormToEmail = New ProgressBarForm
            _progressBarFormToEmail.MainForm = _mainForm
            _progressBarFormToEmail.Text = "Drafting Email..."

            ' Modal, so this method does not return until the dialog has been closed.
            _progressBarFormToEmail.ShowDialog()

        Catch ex As Exception
            ' Errors are shown and not rethrown; in that case IsDraftingSuccessful stays False.
            MessageBox.Show(ex.Message, "Error in CompileToEmail", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' RTF build into the main editor. Unlike the HTML and e-mail paths, the main window switches
    ''' to its compilation view through MainWinToCompilationView instead of hiding all docking
    ''' contents.
    ''' </summary>
    Public Sub CompileAndExport()

        Try
            _mainForm.TabControl1.SelectedIndex = 3  'Deactivate TabHandbook

            ' The handler calls MainWinBackToNormalView only when compilation throws, so this view
            ' change is undone on the error path there.
            _mainForm.MainWinToCompilationView()

            _mainForm.PolicyTree.CurPolicyTreeId = 0

            _progressBarForm = New ProgressBarForm
            _progressBarForm.MainForm = _mainForm
            _progressBarForm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CompileAndExport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' HTML export into selectedPath. The flag and path are stored before the dialog opens, because
    ''' the RunCompilation handler reads both fields to pick its branch and its output folder.
    ''' </summary>
    Public Sub CompileToHTML(ByVal selectedPath As String)

        Try
            _mainForm.TabControl1.SelectedIndex = 3  'Deactivate TabHandbook

            _mainForm.DockingManager.HideAllContents()

            _mainForm.PolicyTree.CurPolicyTreeId = 0

            _toHtml = True

            _selPathToHTML = selectedPath

            _progressBarForm = New ProgressBarForm
            _progressBarForm.MainForm = _mainForm
            _progressBarForm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CompileToHTML", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Shared handler for the RTF and HTML builds. The RTF branch reads the settings, prepares
    ''' styles on the main editor and builds one RTF string in sb through TraverseTreeNodes2. It
    ''' then inserts that string in one call, merges fields, replaces the tocloc field with a TOC
    ''' and adds headers and footers. The HTML branch copies the template files, writes the head of
    ''' left.html, lets PolicyTree traverse the tree and writes the tail.
    ''' </summary>
    Private Sub _progressBarForm_RunCompilation() Handles _progressBarForm.RunCompilation

        Try

            Dim leftHtm As IO.StreamWriter
            Dim exportFile As String
            Dim tocBeginLine, tocBeginCol, tocEndLine, tocEndCol, tocLen, currLine, currCol, headingId As Integer

            ' Cached so that the MergeData event raised during TerMergeFields is wired to the main
            ' editor for this run.
            _tern1 = _mainForm.Tern1

            If Not _toHtml Then
                Dim startTime, endTime As DateTime
                startTime = DateTime.Now

                ' All four readers load HDRFTRPgNum ordered by id and pick rows by position, so
                ' the table must hold at least seven rows. GetStyleId has to run before the style
                ' edits below, because EditFieldStyle receives _selPageStyleId.
                GetHeaderFooterConfig()
                GetPageNumConfig()
                GetDetailsLoc()
                GetStyleId()

                _mainForm.PolicyTree.HandBook = Me

                ' Clears any earlier content before fonts, margins and styles are set. The later
                ' InsertRtfBuf then lands in an empty document that already carries these styles.
                _tern1.Data = String.Empty
                _tern1.BackColor = Color.White
                _tern1.ReadOnlyMode = False
                _tern1.SetTerFont("Arial", True)
                _tern1.SetTerPointSize(11, True)

                _mainForm.TernWin.SetMarginsOfAllSections(_tern1)

                Dim HdgStyleId As Integer
                ' The id returned by EditListNumbering is passed to EditHeadingStyle.
                ' PrintTreeNode2A repeats this pair on each per-node editor, so heading paragraphs
                ' in every node buffer are set up the same way.
                HdgStyleId = _mainForm.TernWin.EditListNumbering()
                _mainForm.TernWin.EditHeadingStyle(HdgStyleId)

                'area 1
                _mainForm.TernWin.EditFieldStyle(_selPageStyleId)          'if contains policy node
                'area 2-5
                _mainForm.TernWin.EditNormalStyle()

                _progressBarForm.ProgressBar1.Style = ProgressBarStyle.Continuous

                ' One progress step per printed node, because PrintTreeNode2A adds 1 in its
                ' Finally block. With a selection of 12 policies the maximum is 12; with no
                ' selection it is the tree's full NodeCount.
                If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                    _progressBarForm.ProgressBar1.Maximum = _mainForm.PolicyTree.NodeCount

                Else
                    _progressBarForm.ProgressBar1.Maximum = _mainForm.PolicyTree.WhatToCompileArr.Count

                End If

                ' PolicyTree receives the dialog, the details location and the field flags before
                ' InitJointDt. The traversal below then selects from PolicyTree.JointDt and
                ' JointTags.
                _mainForm.PolicyTree.ProgressBarForm = _progressBarForm
                _mainForm.PolicyTree.DetailsLoc = _detailsLoc
                _mainForm.PolicyTree.IncludeFields = _includeFields
                _mainForm.PolicyTree.InitJointDt()


                ' The offset stays in _selPageStyleId only until the first PrintTreeNode2A call
                ' stores the decoded id back. For example, 3 becomes 1003 here and is turned back
                ' into 3 for the first node.
                If FlgUseDocFormat Then
                    _selPageStyleId += 1000        'If UseDocFormat, must add 1000 to id before pass it!
                End If

                '-------------------------------------------------------------------------------------------
                'Initialize StringBuilder for Appending Page Text
                sb = New StringBuilder

                ' Cleared again just before the combined buffer goes in, so the document holds
                ' only what the traversal produced.
                _tern1.Data = String.Empty
                ' Opens an outer RTF group that wraps every node's GetTerBuffer output. The
                ' closing brace is appended after traversal, so the whole manual enters the editor
                ' through a single InsertRtfBuf call.
                sb.Append("{\rtf1\sscontainer ")

                ' Starts at parent id 0 with level -1. Top-level nodes therefore get level -1,
                ' which selects the handbook style and the TOC anchor, and their children get
                ' level 0.
                TraverseTreeNodes2(0, -1, _selPageStyleId)

                'do end of doc
                sb.Append("}")

                _progressBarForm.Label1.Text = "Combining ..."
                _progressBarForm.Label1.Refresh()
                _tern1.InsertRtfBuf(sb.ToString(), 0, 0, True)

                '-------------------------------------------------------------------------------------------

                _progressBarForm.Label1.Text = "Merging fields ..."
                _progressBarForm.Label1.Refresh()
                ' Raises MergeData for each merge field in the combined document; _tern1_MergeData
                ' supplies the company and client names.
                _tern1.TerMergeFields("MergeFields", "MergeData", True)

                _progressBarForm.Label1.Text = "Inserting table of content..."
                _progressBarForm.Label1.Refresh()
                'Locate tocloc
                _tern1.TerLocateField(0, "tocloc", True, True)

                Dim retData As String

                'Get tocloc field
                retData = ""
                ' The tocloc field marks where PrintTreeNode2A wanted the TOC. _tocBeginLine and
                ' _tocBeginCol are the position that the cursor moves below rely on.
                _tern1.TerGetField(_tocBeginLine, _tocBeginCol, 6, retData)

                'delete the field
                _tern1.TerDeleteField(True)

                'insert TOC
                _tern1.SetTerCursorPos(_tocBeginLine + 1, _tocBeginCol, True)
                ' The TOC goes one line below the recorded position once the marker field is gone.
                ' The title is added later at the recorded position itself, so it ends up above
                ' the generated entries.
                _tern1.TerInsertToc(True)

                'Page Break and construct the TOC title
                Dim title_line As Integer
                ' Receives the cursor position after the page break, which is where the title text
                ' starts, so the title paragraph can be selected again for formatting.
                Dim title_col As Integer

                _tern1.SetTerCursorPos(_tocBeginLine, _tocBeginCol, True)
                ' The page break is inserted at the recorded position, before the title, so the
                ' table of contents starts on a new page.
                _mainForm.Tern1.TerPageBreak(True)
                _mainForm.Tern1.GetTerCursorPos(title_line, title_col)
                _mainForm.Tern1.InsertTerText("Table of Contents" & vbCrLf & Chr(0), True)
                ' The extra empty line separates the title from the TOC entries that follow it.
                _mainForm.Tern1.InsertTerText(vbCrLf & Chr(0), True)
                _mainForm.Tern1.SetTerCursorPos(title_line, title_col, True)
                ' Same size, colour and format codes that PrintTreeNode2A applies at the TOC
                ' anchor, here applied only to the title paragraph.
                _mainForm.Tern1.TerSelectParaText(True)
                With _mainForm.Tern1
                    .SetTerPointSize(15, True)
                    .SetTerParaFmt(1, True, True)
                    .SetTerCharStyle(2, True, True)
                    .SetTerColor(System.Drawing.Color.Red, True)
                    .DeselectTerText(True)
                End With

                ' Nine TOC levels are styled, matching the nine heading levels PrintTreeNode2A can
                ' assign: HandbookStyle and heading1 to heading9, the last for nodes at level 8.
                With _mainForm.TernWin          'edit TOC pagelevel Style
                    .EditTocNStyle("toc 1")
                    .EditTocNStyle("toc 2")
                    .EditTocNStyle("toc 3")
                    .EditTocNStyle("toc 4")
                    .EditTocNStyle("toc 5")
                    .EditTocNStyle("toc 6")
                    .EditTocNStyle("toc 7")
                    .EditTocNStyle("toc 8")
                    .EditTocNStyle("toc 9")
                End With

                _progressBarForm.Label1.Text = "Inserting header and footer..."
                _progressBarForm.Label1.Refresh()
                ' Headers, footers and page numbers are added only after all body text, the TOC
                ' and the merged fields are in place, and the cursor is left in whatever state
                ' InsertHDR_FTR leaves it.
                InsertHDR_FTR(_tern1)


                _mainForm.Tern1.TerRepaint(False)
                _mainForm.Tern1.Refresh()

                ' Repaginates so page numbers and TOC page references reflect the final layout,
                ' then shows the first page.
                _tern1.TerRepaginate(True)
                _tern1.TerPosPage(0)

                Dim endTime2 As DateTime
                endTime2 = DateTime.Now

                _progressBarForm.Label1.Text = "Populating style ComboBox..."
                _progressBarForm.Label1.Refresh()

                ' Refilled after compilation so the style list shows the styles created while
                ' building the manual.
                _mainForm.TernWin.PopulateStyleComboBox()

                _tern1.Focus()
            Else 'TO HTML

                'HTML

                Dim strArray() As String = Directory.GetFiles(Application.StartupPath & "\HTMLExport")

                ' Every file in the HTMLExport folder under the application start-up path is
                ' copied into the target folder, overwriting files of the same name.
                For Each exportFile In strArray
                    IO.File.Copy(exportFile, _selPathToHTML & "\" & Path.GetFileName(exportFile), True)
                Next

                ' Removes any copied or earlier left.html. File.Delete does not throw when the
                ' file is missing, and AppendText then creates a fresh, empty file.
                File.Delete(_selPathToHTML & "\left.html")

                _leftHtml = File.AppendText(_selPathToHTML & "\left.html")

                'write left.html start

                BuildUpLeftHtm_1(_leftHtml)

                ' Header, footer and page-number settings are not read in HTML mode; only the
                ' details location and page style id affect the HTML output.
                GetDetailsLoc()
                GetStyleId()

                If FlgUseDocFormat Then
                    _selPageStyleId += 1000        'If UseDocFormat, must add 1000 to id before pass it!
                End If

                _mainForm.PolicyTree.HandBook = Me

                _progressBarForm.ProgressBar1.Style = ProgressBarStyle.Continuous

                If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                    _progressBarForm.ProgressBar1.Maximum = _mainForm.PolicyTree.NodeCount

                Else
                    _progressBarForm.ProgressBar1.Maximum = _mainForm.PolicyTree.WhatToCompileArr.Count

                End If

                _mainForm.PolicyTree.ProgressBarForm = _progressBarForm
                _mainForm.PolicyTree.DetailsLoc = _detailsLoc
                _mainForm.PolicyTree.IncludeFields = _includeFields

                _mainForm.PolicyTree.InitJointDt()
                ' The HTML traversal is PolicyTree's own TraverseTreeNodes2, not the one in this
                ' class. The sb StringBuilder is therefore not used on this path.
                _mainForm.PolicyTree.TraverseTreeNodes2(0, -1, _selPageStyleId)

                'write left.html end
                BuildUpLeftHtm_2(_leftHtml)
                ' Flushed before the Finally block closes the writer, so the tail written just
                ' above reaches the file.
                _leftHtml.Flush()

            End If

        Catch ex As Exception
            ' In RTF mode the main window is returned to its normal view here. In HTML mode the
            ' layout is restored in the Finally block, which runs on success and failure alike.
            MessageBox.Show(ex.Message, "Error in _progressBarForm_RunCompilation", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            If Not _toHtml Then
                _mainForm.MainWinBackToNormalView(False)
            End If

        Finally
            ' Runs for both builds. It clears the label, closes left.html if it is open and closes
            ' the dialog, which lets the Compile method's ShowDialog call return.
            _progressBarForm.Label1.Text = ""
            _progressBarForm.Label1.Refresh()

            If Not _leftHtml Is Nothing Then     'if _toHtml
                _leftHtml.Close()
                _leftHtml = Nothing
            End If

            _progressBarForm.Close()

            If _toHtml Then
                'Put back the filterTagsTV to Docking UI
                _mainForm.PolicyTree.OpenSelectedTreeNode(False)
                ' Shows docking content C again and resets the split container and first layout
                ' row, reversing the HideAllContents call made in CompileToHTML.
                _mainForm.DockingManager.ShowContent(_mainForm.C)
                _mainForm.SplitContainer1.Panel1Collapsed = False
                _mainForm.TableLayoutPanel1.RowStyles(0).Height = 0
            End If

            ' Every run, RTF or HTML, successful or not, ends with the second tab selected.
            _mainForm.TabControl1.SelectedIndex = 1

            ' Process.Start on a file path opens it with the program associated with .html. It
            ' is skipped when the template set did not provide default.html. It comes last, so
            ' that a system that cannot open the file still gets the window back as it was.
            If _toHtml AndAlso IO.File.Exists(_selPathToHTML & "\default.html") Then
                System.Diagnostics.Process.Start(_selPathToHTML & "\default.html")
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Depth-first, pre-order walk over PolicyTree.JointDt. Children of pNodeId are taken in
    ''' ascending NodeOrder, each eligible node is printed, and then its own children are visited
    ''' with level + 1. For example, handbook 5 (level -1) is followed by group 7 (level 0) and then
    ''' policy 9 (level 1), before the next sibling of 7.
    ''' </summary>
    Private Sub TraverseTreeNodes2(ByVal pNodeId As Integer, ByVal level As Integer, ByVal selPageStyleId As Integer)

        Dim totalRowNo As Integer = _mainForm.PolicyTree.JointDt.Rows.Count

        Dim BlTread As Boolean

        Dim NodeDtRow As DataRow

        ' The filter is built by concatenating the integer parent id; NodeOrder decides the order
        ' of sections and policies in the manual.
        Dim rows() As DataRow = _mainForm.PolicyTree.JointDt.Select("PNodeID = " & pNodeId, "NodeOrder ASC")

        For i = 0 To rows.GetLength(0) - 1

            NodeDtRow = rows(i)

            ' A deleted node is skipped together with its whole subtree, because the recursive
            ' call sits inside this test.
            If Not NodeDtRow("Deleted") Then
                ' With no selection every non-deleted node is printed. With a selection, only
                ' listed PolicyTreeIDs are printed, but unlisted nodes are still descended into,
                ' so a selected policy under an unselected group still appears.
                If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                    BlTread = True
                Else
                    If _mainForm.PolicyTree.WhatToCompileArr.Contains(NodeDtRow("PolicyTreeID")) Then
                        BlTread = True
                    Else
                        BlTread = False
                    End If

                End If

                If BlTread Then

                    PrintTreeNode2A(NodeDtRow, level, selPageStyleId)

                End If

                'Recursively Print Next Level Children TreeNodes 
                TraverseTreeNodes2(NodeDtRow("PolicyTreeID"), level + 1, selPageStyleId)

            End If
        Next i
    End Sub

    ''' <summary>
    ''' Accumulates the RTF for the whole manual. RunCompilation creates it and adds the outer
    ''' braces; PrintTreeNode2A appends one node's buffer per call.
    ''' </summary>
    Private sb As StringBuilder
    ''' <summary>
    ''' Position of the TOC anchor, recorded by PrintTreeNode2A for a top-level node. RunCompilation
    ''' and the e-mail handler both move the cursor here to insert the TOC.
    ''' </summary>
    Private _tocBeginLine As Integer
    Private _tocBeginCol As Integer

    ''' <summary>
    ''' Renders one tree node into its own Tern editor and appends that editor's RTF buffer to sb.
    ''' Handbook and Group nodes become cover or section pages with the entity name, title and
    ''' optional logo; the top-level one also gets the amendment table and TOC anchor. Policy nodes
    ''' get labelled blocks for reference, name, description, purpose, scope and procedure, details
    ''' in the configured place and a closing section break.
    ''' </summary>
    Private Sub PrintTreeNode2A(ByVal treeNodeDtRow As DataRow, ByVal level As Integer, ByVal selPageStyleId As Integer)

        ' A fresh editor per node, which is why fonts, margins and styles are set up again below
        ' before any text goes in.
        Dim TE As New SubSystems.TE.Tern

        Dim line, col, posBeginLine, posBeginCol, posEndLine, posEndCol, posTopLine, posTopCol As Integer
        Dim posPreparedLine, posPreparedCol As Integer

        Dim currLine, currCol As Integer

        Dim holdSS As Integer
        Dim FlgFrontPage As Boolean = False
        Dim blUseDocFormat As Boolean = False

        ' Decodes the doc-format offset added by the caller. For example, 1003 becomes 3 with
        ' blUseDocFormat True, while 3 stays 3 with it False.
        If selPageStyleId > 1000 Then
            selPageStyleId -= 1000
            blUseDocFormat = True
        End If

        Try

            TE.Data = String.Empty
            TE.BackColor = Color.White
            TE.SetTerFont("Arial", True)
            'set font size
            TE.SetTerPointSize(11, True)

            _mainForm.TernWin.SetMarginsOfAllSections(TE)

            'set number style
            Dim HdgStyleId As Integer
            HdgStyleId = _mainForm.TernWin.EditListNumbering()
            _mainForm.TernWin.EditHeadingStyle(HdgStyleId, TE)

            '--------------------------------------------------------------------------------
            _selPageStyleId = selPageStyleId
            ' The decoded id is written back to the shared field. After the first node,
            ' _selPageStyleId no longer carries the offset, and InsertHDR_FTR later uses this
            ' value for its logo lookup.
            _mainForm.TernWin.EditFieldStyle(_selPageStyleId, TE)          'if contains policy node

            _mainForm.TernWin.EditNormalStyle(TE)

            '----------------------------

            'set margin to paper
            Dim xconv As Single
            ' Left and right margins of 70 pixels are converted to twips. At 15 twips per pixel,
            ' as on a 96-dpi screen, each margin becomes 1050 twips.
            Dim ul As Integer
            Dim ur As Integer

            ul = 70
            ur = 70

            xconv = Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX
            TE.TerSetMarginEx(-2, ul * xconv, ur * xconv, -1, -1, -1, -1, True)

            '----------------------------

            _progressBarForm.Label1.Text = "Compiling " & treeNodeDtRow("PolicyName").ToString.Replace("&", "&&") & "..."

            ' The label text doubles every ampersand so the Label shows it literally instead of
            ' treating it as a mnemonic prefix.
            _progressBarForm.Label1.Refresh()

            ' NodeType holds the enum member's name as text, so every test compares it with
            ' [Enum].GetName rather than with the enum value.
            Select Case treeNodeDtRow("NodeType")

                Case [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group)

                    ' Five empty lines push the entity name down the cover or section page.
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)


                    Dim CompanyName As String

                    ' The Consultant edition prints the client's name and sets FlgFrontPage so a
                    ' "Prepared by" line is added later. Other editions print the company's own
                    ' name. Both tables must have a first row, or the Catch below reports the node
                    ' and skips it.
                    If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                        CompanyName = PMClientDetailsDtTable.Rows(0)("BusiEntityName")
                        FlgFrontPage = True
                    Else

                        CompanyName = GINICompanyDetailsDtTable.Rows(0)("BusiEntityName")

                    End If


                    ' The start of the entity name is remembered so that, after the padding lines,
                    ' its paragraph can be selected and styled.
                    TE.GetTerCursorPos(line, col)
                    TE.InsertTerText(CompanyName, True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(line, col, True)
                    TE.TerSelectParaText(True)

                    ' A Handbook node takes the "Cover" page settings and a Group node the
                    ' "Header" settings. The background colour is applied only when that row
                    ' exists and its BackgroundColor value is neither DBNull nor empty.
                    If [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) = treeNodeDtRow("NodeType") Then
                        Dim dr As DataRow
                        dr = Pages.GetPagesDataRow(selPageStyleId, "Cover")
                        If Not dr Is Nothing AndAlso Not IsDBNull(dr("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(dr("BackgroundColor")) Then
                            TE.TerSetPageBkColor(Color.FromArgb(dr("BackgroundColor")))
                        End If

                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Cover", "EntityName", False)
                    ElseIf [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) = treeNodeDtRow("NodeType") Then
                        Dim dr As DataRow
                        dr = Pages.GetPagesDataRow(selPageStyleId, "Header")
                        If Not dr Is Nothing AndAlso Not IsDBNull(dr("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(dr("BackgroundColor")) Then
                            TE.TerSetPageBkColor(Color.FromArgb(dr("BackgroundColor")))
                        End If
                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Header", "EntityName", False)


                    End If

                    TE.DeselectTerText(True)
                    ' After every styled block the method moves the cursor to (-1, 0) before
                    ' inserting further text, so new content does not go into the block that is
                    ' still selected or styled.
                    TE.SetTerCursorPos(-1, 0, True)
            End Select


            ' In the PM product a fixed "Policies & Procedures" line precedes the handbook title.
            ' Its position is kept in posTopLine and posTopCol so the cover's NodeText style can
            ' be applied to it later.
            If treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                If gbProdType = ProductType.PM Then
                    TE.GetTerCursorPos(posTopLine, posTopCol)
                    TE.InsertTerText("Policies & Procedures", True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                End If


            End If

            'insert Handbook/Section Name
            TE.GetTerCursorPos(line, col)
            ' The node name is the paragraph whose position is held in line and col; the heading
            ' style and the page-style title formatting are applied to it further down.
            TE.InsertTerText(treeNodeDtRow("PolicyName").ToString, True)


            'insert logo 
            Select Case treeNodeDtRow("NodeType")

                ' Handbook and Group pages get three empty lines, the logo slot and four more
                ' empty lines below the title.
                Case [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    ' Marks the empty line where a logo picture is inserted later if the page
                    ' style's logo row has Show set.
                    TE.GetTerCursorPos(posBeginLine, posBeginCol)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

            End Select


            'insert Prepared by:
            If treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then

                ' Added only for the Consultant edition, where FlgFrontPage was set, and only on
                ' the Handbook cover. The consultant's long name comes from the first consultant
                ' details row.
                If FlgFrontPage Then

                    TE.GetTerCursorPos(posPreparedLine, posPreparedCol)
                    TE.InsertTerText("Prepared by: ", True)
                    TE.InsertTerText(GINIConsultantDetailsDtTable.Rows(0)("ConLong"), True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(posPreparedLine, posPreparedCol, True)
                    TE.TerSelectParaText(True)

                    PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Cover", "PreparedBy", False)

                    TE.DeselectTerText(True)
                    TE.SetTerCursorPos(-1, 0, True)


                End If


            End If


            ' Decides how this page ends. A top-level Handbook or Group node in an RTF build gets
            ' the optional amendment table and the TOC anchor. Deeper Handbook or Group nodes get
            ' a page break framed by empty lines. Policy nodes only get spacing.
            If treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Or treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then

                ' Level -1 marks a top-level node; in HTML builds no TOC is prepared. If several
                ' top-level nodes exist, each records the anchor again and the last one processed
                ' keeps the position.
                If level = -1 And Not ToHtml Then           'first level, create TOC
                    If isIncludeAmendment Then
                        ' The position taken here is overwritten at the TOC anchor below; only the
                        ' later value is kept.
                        TE.GetTerCursorPos(_tocBeginLine, _tocBeginCol)
                        PrintAmendmentTable(TE, treeNodeDtRow("PolicyName").ToString)
                    End If

                    TE.SetTerCursorPos(-1, 0, True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.SetTerCursorPos(-1, 0, True)

                    _tocBeginCol = 0

                    ' Column 0 of the empty line just added at the end of the node; the tocloc
                    ' field is inserted here.
                    TE.GetTerCursorPos(_tocBeginLine, _tocBeginCol)


                    ' Marker field that RunCompilation finds by name with TerLocateField, deletes
                    ' and replaces with the generated TOC.
                    TE.TerInsertField("tocloc", "Table Of Content", True)

                    Dim ObjPos, newline, newcol As Integer

                    ObjPos = TE.TerGetCaretPos()
                    'test Get Caret Pos from Abs Pos
                    TE.TerAbsToRowCol(ObjPos, newline, newcol)

                    TE.SetTerCursorPos(posEndLine, posEndCol, True)
                    TE.TerSelectParaText(True)

                    TE.SetTerPointSize(15, True)
                    TE.SetTerParaFmt(1, True, True)
                    TE.SetTerCharStyle(2, True, True)
                    TE.SetTerColor(System.Drawing.Color.Red, True)

                    TE.DeselectTerText(True)

                    ' Two empty lines go in at the start of the anchor line, moving the field two
                    ' lines down. The page break then goes on the first of the new lines, so the
                    ' field follows a page break.
                    TE.SetTerCursorPos(_tocBeginLine, 0, True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(_tocBeginLine + 1, 0, True)
                    TE.TerPageBreak(True)

                    TE.TerSetSectOrient(True, True)

                    Dim orient As Integer
                    Dim TWidth As Integer
                    Dim sht As Boolean

                    TE.TerGetSectInfo(orient, TWidth, sht, holdSS)


                Else                                    'other following levels (current level = level + 1)

                    ' Nested Handbook and Group nodes start on a new page, with an empty line on
                    ' each side of the break, and a new section orientation is set.
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.TerPageBreak(True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.TerSetSectOrient(True, True)

                End If

            Else
                ' Policies get three empty lines after their title instead of a page break; their
                ' section break comes at the end of the policy body.
                TE.InsertTerText(vbCrLf & Chr(0), True)
                TE.InsertTerText(vbCrLf & Chr(0), True)
                TE.InsertTerText(vbCrLf & Chr(0), True)

            End If

            ' Only nine heading levels are styled. Level -1 gets HandbookStyle and level n gets
            ' "heading" & (n + 1), so level 3 uses heading4. Nodes at level 9 or deeper keep their
            ' title unstyled, without heading style or page-style formatting.
            If level < 9 Then
                TE.SetTerCursorPos(line, col, True)
                If level = -1 Then
                    TE.TerSelectParaStyle(_mainForm.TernWin.HeadingIdCol("HandbookStyle"), True)
                Else
                    TE.TerSelectParaStyle(_mainForm.TernWin.HeadingIdCol("heading" & (level + 1)), True)
                End If

                ' After the heading style, the page style's text-area formatting is applied on
                ' top: "Cover"/"NodeText" for the handbook, "Header"/"NodeText" for groups and
                ' "Policy"/"PolicyTitle" for policies.
                If treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then

                    TE.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Cover", "NodeText", False)

                    TE.DeselectTerText(True)

                    ' Gives the fixed PM title line recorded earlier the same cover NodeText
                    ' formatting as the handbook name.
                    If gbProdType = ProductType.PM Then
                        TE.SetTerCursorPos(posTopLine, posTopCol, True)
                        TE.TerSelectParaText(True)
                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Cover", "NodeText", False)
                        TE.DeselectTerText(True)

                    End If

                    Dim LogoPFDrow As DataRow
                    ' The logo file name is taken from the style's "Cover" logo row and resolved
                    ' under the Logo folder of the application start-up path. It is inserted at
                    ' the empty line recorded in posBeginLine.
                    LogoPFDrow = Logo.GetLogoDataRow(selPageStyleId, "Cover")
                    If Not LogoPFDrow Is Nothing Then
                        If LogoPFDrow("Show") Then
                            TE.SetTerCursorPos(posBeginLine, posBeginCol, True)
                            TE.SetTerParaFmt(1, True, True)
                            TE.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & LogoPFDrow("FileName")), False, 0, True)

                        End If
                    End If

                ElseIf treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then

                    TE.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Header", "NodeText", False)
                    TE.DeselectTerText(True)

                    Dim LogoPFDrow As DataRow
                    ' Section pages use the "Header" logo settings, inserted at the same kind of
                    ' reserved empty line as on the cover.
                    LogoPFDrow = Logo.GetLogoDataRow(selPageStyleId, "Header")

                    If Not LogoPFDrow Is Nothing Then
                        If LogoPFDrow("Show") Then
                            TE.SetTerCursorPos(posBeginLine, posBeginCol, True)
                            TE.SetTerParaFmt(1, True, True)
                            TE.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & LogoPFDrow("FileName")), False, 0, True)

                        End If
                    End If


                Else
                    TE.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "PolicyTitle", False)

                    TE.DeselectTerText(True)

                End If

                TE.SetTerCursorPos(-1, 0, True)


            End If

            'print policy fields table

            Dim PV As New PolicyVersion

            ' Policy nodes only. The Terminology values are the captions shown in the output; the
            ' v-prefixed locals are the values taken from the row.
            If treeNodeDtRow("NodeType") = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy) Then

                Dim CreatedDate As String = Terminology.CreatedDate
                Dim ModifiedDate As String = Terminology.ModifiedDate

                Dim CreatedBy As String = Terminology.CreatedBy
                Dim ModifiedBy As String = Terminology.ModifiedBy

                Dim ApprovedBy As String = Terminology.ApprovedBy
                Dim StatusCaption As String = Terminology.Status

                PV.UpdateVersionFields(treeNodeDtRow)

                Dim PolicyVersion As String = PV.PolicyMajor.ToString + "." + PV.PolicyMinor.ToString + "." +
                                                PV.PolicyBuild.ToString + "." + PV.PolicyRevision.ToString


                ' These columns are read without DBNull checks. A null value throws an invalid
                ' cast, which is reported by this method's Catch, and the node's buffer is then
                ' not added to sb.
                Dim vCreatedDate As DateTime = treeNodeDtRow("CreatedDate")
                Dim vModifiedDate As DateTime = treeNodeDtRow("ModifiedDate")

                Dim vCreatedBy As String = treeNodeDtRow("CreatedBy")
                Dim vModifiedBy As String = treeNodeDtRow("ModifiedBy")

                Dim vApprovedBy As String = treeNodeDtRow("ApprovedBy")
                Dim vStatus_ID As Integer = treeNodeDtRow("StatusID")
                Dim vStatus As String = Status.GetSingular(vStatus_ID)

                ' IIf turns a DBNull reference, name, description, purpose, scope or procedure
                ' into an empty string before use.
                Dim vPolicyNo As String = IIf(IsDBNull(treeNodeDtRow("PolicyNo")), "", treeNodeDtRow("PolicyNo")).ToString
                Dim vPolicyName As String = IIf(IsDBNull(treeNodeDtRow("PolicyName")), "", treeNodeDtRow("PolicyName")).ToString

                Dim PolicyRefText As String
                Dim PolicyText As String
                Dim vDescription As String = IIf(IsDBNull(treeNodeDtRow("Description")), "", treeNodeDtRow("Description")).ToString
                Dim vPurpose As String = IIf(IsDBNull(treeNodeDtRow("Purpose")), "", treeNodeDtRow("Purpose")).ToString
                Dim vScope As String = IIf(IsDBNull(treeNodeDtRow("Scope")), "", treeNodeDtRow("Scope")).ToString
                Dim blNullDPS As Boolean
                ' If any one of description, purpose or scope is blank after trimming, all three
                ' blocks are left out. For example, a filled description and purpose with an empty
                ' scope print none of them.
                If String.IsNullOrEmpty(vDescription.Trim) Or String.IsNullOrEmpty(vPurpose.Trim) Or String.IsNullOrEmpty(vScope.Trim) Then
                    blNullDPS = True
                End If

                Dim vProcedureText As String
                Dim vProcedure As String = IIf(IsDBNull(treeNodeDtRow("Document")), "", treeNodeDtRow("Document")).ToString
                Dim vTags As String = String.Empty
                'create the tags fields
                Dim rows() As DataRow
                'Columns:  TagName, PolicyTreeID
                rows = _mainForm.PolicyTree.JointTags.Select("PolicyTreeID = " & treeNodeDtRow("PolicyTreeID"))
                ' Tags are joined with "/" in the order Select returns them. For example, HR and
                ' Safety give "HR/Safety"; a policy without tags passes an empty string.
                For i = 0 To rows.GetLength(0) - 1
                    If i = 0 Then           'first tag
                        vTags = rows(i)("TagName").ToString
                    Else            'rest tags
                        vTags = vTags & "/" & rows(i)("TagName").ToString
                    End If

                Next


                'print details field after Policy_Header
                If _detailsLoc = DetailsLoc.AfterPolicyHeader Then

                    ' With AfterPolicyHeader the details go straight after the title. DontInclude,
                    ' or a value GetDetailsLoc never set, matches none of the three tests, and no
                    ' details are printed.
                    _mainForm.PolicyTree.PrintDetailFieldsTMP(TE, CreatedBy, vCreatedBy, ModifiedBy, vModifiedBy, ApprovedBy, vApprovedBy,
                        CreatedDate, vCreatedDate, ModifiedDate, vModifiedDate,
                        StatusCaption, vStatus, PolicyVersion, vTags)

                End If

                'Print policy fields (Policy -> Details)

                Dim posPolicyRefBodyLine, posPolicyRefBodyCol As Integer
                Dim posPolicyBodyLine, posPolicyBodyCol As Integer
                Dim posPolicyEndLine, posPolicyEndCol As Integer

                'Policy Ref
                TE.GetTerCursorPos(line, col)
                ' Every field block follows the same pattern. The caption line is written, the
                ' body position is recorded and two empty lines are added. The cursor then returns
                ' to insert the value, the value is styled as BodyText, and FieldStyleId is
                ' applied to the caption paragraph before moving on.
                TE.InsertTerText(Terminology.PolicyRef & vbCrLf & Chr(0), True)

                TE.GetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol)
                TE.InsertTerText(vbCrLf & Chr(0), True)
                TE.InsertTerText(vbCrLf & Chr(0), True)

                TE.SetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol, True)
                TE.InsertTerText(vPolicyNo, True)

                'endPos
                TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)
                'apply style to PolicyRef value
                TE.SelectTerText(posPolicyRefBodyLine, posPolicyRefBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                ' The policy reference and policy name always receive BodyText styling, even in
                ' doc format, because they are plain text from the row.
                PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)

                TE.DeselectTerText(True)
                TE.SetTerCursorPos(line, col, True)
                TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)

                TE.SetTerCursorPos(-1, 0, True)

                If _detailsLoc = DetailsLoc.AfterPolicyRef Then

                    _mainForm.PolicyTree.PrintDetailFieldsTMP(TE, CreatedBy, vCreatedBy, ModifiedBy, vModifiedBy, ApprovedBy, vApprovedBy, _
                        CreatedDate, vCreatedDate, ModifiedDate, vModifiedDate, _
                        StatusCaption, vStatus, PolicyVersion, vTags)

                End If

                'load policy name & body text
                'Policy Name
                TE.GetTerCursorPos(line, col)                                'policy
                ' Second block: the policy's name, styled as body text under the Policy caption.
                TE.InsertTerText(Terminology.Policy & vbCrLf & Chr(0), True)

                TE.GetTerCursorPos(posPolicyBodyLine, posPolicyBodyCol)
                TE.InsertTerText(vbCrLf & Chr(0), True)
                TE.InsertTerText(vbCrLf & Chr(0), True)

                TE.SetTerCursorPos(posPolicyBodyLine, posPolicyBodyCol, True)
                TE.InsertTerText(vPolicyName, True)

                TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)

                TE.SelectTerText(posPolicyBodyLine, posPolicyBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)

                TE.DeselectTerText(True)
                TE.SetTerCursorPos(line, col, True)

                TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                TE.SetTerCursorPos(-1, 0, True)

                Dim line3, col3 As Integer

                Dim pText As String
                Dim posArray() As Integer

                If Not blNullDPS Then
                    'Description
                    TE.GetTerCursorPos(line, col)                                'description
                    ' Description, Purpose and Scope are stored as RTF, so they are inserted with
                    ' InsertRtfBuf rather than as plain text.
                    TE.InsertTerText(Terminology.Description & vbCrLf & Chr(0), True)

                    TE.GetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol)
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol, True)
                    TE.InsertRtfBuf(vDescription, -1, -1, True)

                    'test rtf first line, then append

                    TE.GetTerCursorPos(line3, col3)

                    ' Reads the line where the cursor stands after the RTF insert. When it holds
                    ' fewer than two characters, editor command 606 is run there.
                    TE.TerGetLine(line3, pText, posArray)

                    If pText.Length < 2 Then
                        TE.TerCommand(606)
                    End If

                    TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)

                    TE.SelectTerText(posPolicyRefBodyLine, posPolicyRefBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                    ' In doc format the RTF keeps its own formatting; otherwise the page style's
                    ' BodyText formatting overrides it across the selected range.
                    If Not blUseDocFormat Then
                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)
                    End If

                    TE.DeselectTerText(True)
                    TE.SetTerCursorPos(line, col, True)

                    TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    TE.SetTerCursorPos(-1, 0, True)

                    'Purpose
                    TE.GetTerCursorPos(line, col)                                'purpose
                    ' Second of the three grouped blocks, laid out the same way as Description.
                    TE.InsertTerText(Terminology.Purpose & vbCrLf & Chr(0), True)

                    TE.GetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol)
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol, True)
                    TE.InsertRtfBuf(vPurpose, -1, -1, True)

                    TE.GetTerCursorPos(line3, col3)

                    TE.TerGetLine(line3, pText, posArray)

                    If pText.Length < 2 Then
                        TE.TerCommand(606)
                    End If

                    TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)

                    TE.SelectTerText(posPolicyRefBodyLine, posPolicyRefBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                    If Not blUseDocFormat Then
                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)
                    End If

                    TE.DeselectTerText(True)
                    TE.SetTerCursorPos(line, col, True)

                    TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    TE.SetTerCursorPos(-1, 0, True)

                    'Scope
                    TE.GetTerCursorPos(line, col)                                'Scope
                    ' Last of the three grouped blocks, printed only together with Description and
                    ' Purpose.
                    TE.InsertTerText(Terminology.Scope & vbCrLf & Chr(0), True)

                    TE.GetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol)
                    TE.InsertTerText(vbCrLf & Chr(0), True)
                    TE.InsertTerText(vbCrLf & Chr(0), True)

                    TE.SetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol, True)
                    TE.InsertRtfBuf(vScope, -1, -1, True)

                    TE.GetTerCursorPos(line3, col3)

                    TE.TerGetLine(line3, pText, posArray)

                    If pText.Length < 2 Then
                        TE.TerCommand(606)
                    End If

                    TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)

                    TE.SelectTerText(posPolicyRefBodyLine, posPolicyRefBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                    If Not blUseDocFormat Then
                        PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)
                    End If

                    TE.DeselectTerText(True)
                    TE.SetTerCursorPos(line, col, True)

                    TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    TE.SetTerCursorPos(-1, 0, True)

                End If

                'Procedure
                TE.GetTerCursorPos(line, col)                                'Document
                ' The Procedure block is always printed, even when the Document column is empty or
                ' null, in which case an empty RTF string is inserted under the caption.
                TE.InsertTerText(Terminology.Procedure & vbCrLf & Chr(0), True)

                TE.GetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol)
                TE.InsertTerText(vbCrLf & Chr(0), True)
                TE.InsertTerText(vbCrLf & Chr(0), True)

                TE.SetTerCursorPos(posPolicyRefBodyLine, posPolicyRefBodyCol, True)
                TE.InsertRtfBuf(vProcedure, -1, -1, True)

                TE.GetTerCursorPos(line3, col3)

                TE.TerGetLine(line3, pText, posArray)

                If pText.Length < 2 Then
                    TE.TerCommand(606)
                End If

                TE.GetTerCursorPos(posPolicyEndLine, posPolicyEndCol)

                TE.SelectTerText(posPolicyRefBodyLine, posPolicyRefBodyCol, posPolicyEndLine, posPolicyEndCol, True)
                If Not blUseDocFormat Then
                    PageStyle.ApplyStyleToTextArea(TE, selPageStyleId, "Policy", "BodyText", False)
                End If

                TE.DeselectTerText(True)
                TE.SetTerCursorPos(line, col, True)

                TE.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                TE.SetTerCursorPos(-1, 0, True)

                ' With AfterProcedure the details table closes the policy, just before the section
                ' break.
                If _detailsLoc = DetailsLoc.AfterProcedure Then

                    _mainForm.PolicyTree.PrintDetailFieldsTMP(TE, CreatedBy, vCreatedBy, ModifiedBy, vModifiedBy, ApprovedBy, vApprovedBy,
                        CreatedDate, vCreatedDate, ModifiedDate, vModifiedDate, _
                        StatusCaption, vStatus, PolicyVersion, vTags)

                End If
                ' DoEvents lets the dialog repaint and handle pending messages during a long run,
                ' since compilation blocks the UI thread.
                _progressBarForm.Label1.Text = "Compiling " & treeNodeDtRow("PolicyName").ToString.Replace("&", "&&") & "... (1)"

                _progressBarForm.Label1.Refresh()
                Application.DoEvents()

                ' Each policy ends with a section break and a new section orientation, so the next
                ' node in sb starts in its own section.
                TE.TerSectBreak(True)
                TE.TerSetSectOrient(True, True)

            End If

            ' The node's complete RTF is appended inside the outer group that RunCompilation
            ' opened.
            sb.Append(TE.GetTerBuffer())

        Catch ex As Exception
            ' Errors are handled per node. The message is shown, this node's buffer is not
            ' appended, and traversal continues with the next node.
            MessageBox.Show(ex.Message, "Error in Handbook-PrintTreeNode2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            _progressBarForm.Label1.Text = ""
            _progressBarForm.Label1.Refresh()
            ' The progress bar advances once per call whether the node succeeded or failed,
            ' matching the Maximum set by the caller.
            _progressBarForm.ProgressBar1.Value += 1
            TE.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Returns all version rows for the manual. It creates the Ammendment table in the PM file
    ''' first if it does not exist. With isAddingAmendmentVer it also adds a new row to both the
    ''' database and the returned table, so the new version prints in this same run.
    ''' </summary>
    Private Function GetAmendmentData() As DataTable
        Dim amendmentDt As New DataTable

        If Not _mainForm.PMFile.Database.CheckIfTableExists("Ammendment") Then
            _mainForm.PMFile.Database.ExecuteNonQuery("create table Ammendment (version Text(20), CreatedDate DateTime, CreatedBy Text(50), ApprovedBy Text(50), DivDept Text(100) )")
        End If

        amendmentDt = _mainForm.PMFile.Database.ExecuteReader("select * from Ammendment")

        If isAddingAmendmentVer Then
            Dim newRow As DataRow
            Dim createdDate, version As String
            Dim rowCount As Integer = amendmentDt.Rows.Count

            ' The new version number comes from the row count, not the highest stored value. For
            ' example, with three rows the new version is "4.0", dated today and written as
            ' yyyy-MM-dd.
            version = (amendmentDt.Rows.Count + 1) & ".0"
            createdDate = DateTime.Today.ToString("yyyy-MM-dd")

            _mainForm.PMFile.Database.ExecuteNonQuery("insert into Ammendment (version, CreatedDate, CreatedBy, ApprovedBy, DivDept) values ('" & version & "', '" & createdDate & "', '', '', '' )")

            newRow = amendmentDt.NewRow()
            newRow("version") = version
            newRow("CreatedDate") = DateTime.Today
            newRow("CreatedBy") = ""
            newRow("ApprovedBy") = ""
            newRow("DivDept") = ""
            amendmentDt.Rows.Add(newRow)
        End If

        Return amendmentDt
    End Function

    ''' <summary>
    ''' Builds the version-control page. It writes a page break and a centred title, then a
    ''' five-column table with a bold header row. Below the table come a "reviewed and confirmed"
    ''' sentence for the handbook and a three-by-three signature grid.
    ''' </summary>
    Private Sub PrintAmendmentTable(ByVal _TE As SubSystems.TE.Tern, ByVal HandbookName As String)
        Dim ammendmentData As DataTable

        _progressBarForm.Label1.Text = "Print Ammendment table ..."
        _progressBarForm.Label1.Refresh()

        ammendmentData = GetAmendmentData()

        Dim rowNo As Integer
        rowNo = ammendmentData.Rows.Count

        ' The table has 9 rows when fewer than 9 versions exist, otherwise the version count plus
        ' 2. For example, 4 versions give 9 rows and 12 versions give 14: a header, 12 filled rows
        ' and one blank row.
        Dim extraRow As Integer = 9

        Dim topline As Integer = 0, topcol As Integer = 0, botline As Integer = 0, botcol As Integer = 0
        Dim table_rowHAlign As Integer = 0, tableTopLine As Integer = 0, table_rowHeight As Integer = 0
        Dim border_Up As Integer = 3, border_ULink As Integer = 1
        Dim extracol As Integer = 0, extramerg As Integer = 1, border_Down As Integer = 3
        Dim fldline As Integer = 0

        Dim signLineFlg As Boolean = False

        Dim whiteColor As Color = Color.White

        _TE.TerPageBreak(True)

        If rowNo < 9 Then
            extraRow = 9
        Else
            extraRow = rowNo + 2
        End If

        'inserting version control
        _TE.TerInsertText(vbCrLf, -1, -1, True)
        _TE.GetTerCursorPos(topline, topcol)
        _TE.TerInsertText("MANUAL VERSION CONTROL", -1, -1, True)
        _TE.GetTerCursorPos(botline, botcol)

        _TE.TerInsertText(vbCrLf & vbCrLf, -1, -1, True)
        ' Selects the title between the positions taken before and after it so the paragraph and
        ' character formatting apply only to the heading.
        _TE.SelectTerText(topline, topcol, botline, botcol, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.SetTerCharStyle(2, True, True)
        _TE.SetTerPointSize(14, True)


        _TE.DeselectTerText(True)


        'create table
        _TE.TerCreateTable(extraRow, 5, True)

        ' The table's top line becomes the anchor for every later TerPosTable call, which then
        ' addresses cells by row and column from this line.
        _TE.TerGetTablePos(tableTopLine, table_rowHAlign, table_rowHeight)


        _TE.TerSelectTable(0, True)
        _TE.TerPosTable(tableTopLine, 0, 0, extracol, True)

        ' Header cells get the heavier border value on their outer edges. The link value appears
        ' only on the inner sides shared between neighbouring header cells.
        _TE.TerCellBorder2(extramerg, border_Up, border_Up, border_Up, border_ULink, False, True)
        _TE.TerInsertText("Version Number", -1, -1, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.TerSelectCellText(True)
        _TE.SetTerCharStyle(2, True, True)

        _TE.DeselectTerText(True)

        _TE.TerPosTable(tableTopLine, 0, 1, extracol, True)
        _TE.TerCellBorder2(extramerg, border_Up, border_Up, border_ULink, border_ULink, False, True)
        _TE.TerInsertText("Created Date", -1, -1, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.TerSelectCellText(True)
        _TE.SetTerCharStyle(2, True, True)
        _TE.DeselectTerText(True)

        _TE.TerPosTable(tableTopLine, 0, 2, extracol, True)
        _TE.TerCellBorder2(extramerg, border_Up, border_Up, border_ULink, border_ULink, False, True)
        _TE.TerInsertText("Created By", -1, -1, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.TerSelectCellText(True)
        _TE.SetTerCharStyle(2, True, True)
        _TE.DeselectTerText(True)

        _TE.TerPosTable(tableTopLine, 0, 3, extracol, True)
        _TE.TerCellBorder2(extramerg, border_Up, border_Up, border_ULink, border_ULink, False, True)
        _TE.TerInsertText("Div / Dept", -1, -1, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.TerSelectCellText(True)
        _TE.SetTerCharStyle(2, True, True)
        _TE.DeselectTerText(True)

        _TE.TerPosTable(tableTopLine, 0, 4, extracol, True)
        _TE.TerCellBorder2(extramerg, border_Up, border_Up, border_ULink, border_Up, False, True)
        _TE.TerInsertText("Approved By", -1, -1, True)
        _TE.SetTerParaFmt(1, True, True)
        _TE.TerSelectCellText(True)
        _TE.SetTerCharStyle(2, True, True)
        _TE.DeselectTerText(True)

        ' Reused as a row counter. Row 0 is the header, so data starts at row 1 and advances by
        ' one per version.
        table_rowHeight = 1

        Dim mRow As DataRow

        For x As Integer = 0 To ammendmentData.Rows.Count - 1
            mRow = ammendmentData.Rows(x)

            _TE.TerPosTable(tableTopLine, table_rowHeight, 0, extracol, True)
            ' Only the version and date columns are filled. Created by, division or department and
            ' approved by are left empty for writing on the printed page.
            _TE.TerInsertText(mRow.Item("version"), -1, -1, True)
            _TE.SetTerParaFmt(2, True, True)

            _TE.TerPosTable(tableTopLine, table_rowHeight, 1, extracol, True)
            ' The date is written in "dd MMM yyyy" form, with a two-digit day, an abbreviated
            ' month name and a four-digit year.
            _TE.TerInsertText(Microsoft.VisualBasic.Compatibility.VB6.Format(mRow.Item("CreatedDate"), "dd MMM yyyy"), -1, -1, True)
            _TE.SetTerParaFmt(2, True, True)


            table_rowHeight += 1

        Next

        ' A second pass sets body borders. The first body row gets the heavier top edge under the
        ' header, and the last column keeps border_Down on its outer side.
        For x As Integer = 1 To extraRow - 1
            _TE.TerPosTable(tableTopLine, x, 0, extracol, True)
            If x = 1 Then
                _TE.TerCellBorder2(extramerg, border_Up, 1, 3, 1, False, True)
            Else
                _TE.TerCellBorder2(extramerg, border_Up, border_ULink, border_Up, border_ULink, False, True)
            End If

            _TE.TerPosTable(tableTopLine, x, 1, extracol, True)
            If x = 1 Then
                _TE.TerCellBorder2(extramerg, border_Up, border_ULink, border_ULink, border_ULink, False, True)
            Else
                _TE.TerCellBorder2(extramerg, border_ULink, border_ULink, border_ULink, border_ULink, False, True)
            End If

            _TE.TerPosTable(tableTopLine, x, 2, extracol, True)
            If x = 1 Then
                _TE.TerCellBorder2(extramerg, border_Up, border_ULink, border_ULink, border_ULink, False, True)
            Else
                _TE.TerCellBorder2(extramerg, border_ULink, border_ULink, border_ULink, border_ULink, False, True)
            End If

            _TE.TerPosTable(tableTopLine, x, 3, extracol, True)
            If x = 1 Then
                _TE.TerCellBorder2(extramerg, border_Up, border_ULink, border_ULink, border_ULink, False, True)
            Else
                _TE.TerCellBorder2(extramerg, border_ULink, border_ULink, border_ULink, border_ULink, False, True)
            End If

            _TE.TerPosTable(tableTopLine, x, 4, extracol, True)
            If x = 1 Then
                _TE.TerCellBorder2(extramerg, border_Up, border_ULink, border_ULink, border_Down, False, True)
            Else
                _TE.TerCellBorder2(extramerg, border_ULink, border_ULink, border_ULink, border_Down, False, True)
            End If
        Next
        _TE.TerPosAfterTable(True, True)
        _TE.TerInsertText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf, -1, -1, True)
        ' Confirmation sentence built from the top-level node's name, with five empty lines above
        ' and below for spacing.
        _TE.TerInsertText(HandbookName & " reviewed and confirmed.", -1, -1, True)
        _TE.TerInsertText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf, -1, -1, True)


        ' Signature grid. Labels sit in the corner cells of rows 0 and 2, row 1 stays empty, and
        ' the middle column is set to width 2000 in each row to space the two label columns apart.
        _TE.TerCreateTable(3, 3, True)

        _TE.TerGetTablePos(tableTopLine, table_rowHAlign, table_rowHeight)

        _TE.TerPosTable(tableTopLine, 0, 0, extracol, True)
        _TE.TerInsertText("Signed: ...........................", -1, -1, True)
        _TE.TerPosTable(tableTopLine, 0, 2, extracol, True)
        _TE.TerInsertText("Date: ..............................", -1, -1, True)
        _TE.TerPosTable(tableTopLine, 2, 0, extracol, True)
        _TE.TerInsertText("Name: .............................", -1, -1, True)
        _TE.TerPosTable(tableTopLine, 2, 2, extracol, True)
        _TE.TerInsertText("Position: .........................", -1, -1, True)

        _TE.TerPosTable(tableTopLine, 2, 1, extracol, True)
        _TE.TerCellWidth(extramerg, 2000, -1, True)

        _TE.TerPosTable(tableTopLine, 1, 1, extracol, True)
        _TE.TerCellWidth(extramerg, 2000, -1, True)

        _TE.TerPosTable(tableTopLine, 0, 1, extracol, True)
        _TE.TerCellWidth(extramerg, 2000, -1, True)

        _TE.TerPosAfterTable(True, True)

        _TE.TerInsertText(vbCrLf & vbCrLf, -1, -1, True)

    End Sub

    ''' <summary>
    ''' Reads HDRFTRPgNum by position: row 0 configures the header and row 1 the footer.
    ''' CompanyFormat adds a name after the text. In the Consultant edition, 1 and 2 add the
    ''' client's short or full name from the PM file, and 3 and 4 add the consultant's short or long
    ''' name from the global INI database. Other editions honour only 1 and 2, with the company's
    ''' own names. Any other value leaves the text as configured.
    ''' </summary>
    Private Sub GetHeaderFooterConfig()
        Dim strSQL As String = String.Empty

        Try
            strSQL = "SELECT * FROM HDRFTRPgNum ORDER BY HDRFTRPgNumID ASC"

            Dim ds As DataTable

            ds = _mainForm.PMFile.Database.ExecuteReader(strSQL)

            Dim dr As DataRow

            dr = ds.Rows(0)

            If dr("InsChecked") Then
                _header.Show = HTRFTRShow.Yes
            Else
                _header.Show = HTRFTRShow.No
            End If

            ' For example, InsText "Confidential" with CompanyFormat 2 produces "Confidential "
            ' followed by the entity name.
            _header.Text = dr("InsText")

            Dim dt As DataTable
            Dim r As DataRow

            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                Select Case CInt(dr("CompanyFormat"))
                    Case 1
                        'CompanyNameShort
                        dt = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("BusiEntityNameShort")
                    Case 2
                        'CompanyName
                        dt = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("BusiEntityName")
                    Case 3
                        'CompanyNameShort
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("ConShort")

                    Case 4
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("ConLong")

                End Select

            Else

                Select Case CInt(dr("CompanyFormat"))
                    Case 1
                        'CompanyNameShort
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("BusiEntityNameShort")
                    Case 2
                        'CompanyName
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                        r = dt.Rows(0)
                        _header.Text &= " " & r("BusiEntityName")

                End Select

            End If

            ' The footer follows exactly the same rules as the header, read from the second row.
            dr = ds.Rows(1)

            If dr("InsChecked") Then
                _footer.Show = HTRFTRShow.Yes
            Else
                _footer.Show = HTRFTRShow.No
            End If

            _footer.Text = dr("InsText")


            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                Select Case CInt(dr("CompanyFormat"))
                    Case 1
                        'CompanyNameShort
                        dt = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("BusiEntityNameShort")
                    Case 2
                        'CompanyName
                        dt = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("BusiEntityName")
                    Case 3
                        'CompanyNameShort
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("ConShort")

                    Case 4
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("ConLong")

                End Select


            Else
                Select Case CInt(dr("CompanyFormat"))
                    Case 1
                        'CompanyNameShort
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("BusiEntityNameShort")
                    Case 2
                        'CompanyName
                        dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                        r = dt.Rows(0)
                        _footer.Text &= " " & r("BusiEntityName")

                End Select
            End If

        Catch ex As Exception
            ' On error the message is shown and the header and footer keep whatever values they
            ' held before, including values from an earlier run.
            MessageBox.Show(ex.Message, "Error in GetHeaderFooterConfig", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    ''' <summary>
    ''' Row 2 decides whether page numbers are inserted. There is no Try here, so a missing row is
    ''' reported by the calling handler's Catch.
    ''' </summary>
    Private Sub GetPageNumConfig()
        Dim strSQL As String = String.Empty

        strSQL = "SELECT * FROM HDRFTRPgNum ORDER BY HDRFTRPgNumID ASC"

        Dim ds As DataTable

        ds = _mainForm.PMFile.Database.ExecuteReader(strSQL)

        Dim dr As DataRow

        dr = ds.Rows(2)     'page number

        If dr("InsChecked") Then
            _pgNumShow = True
        Else
            _pgNumShow = False
        End If

    End Sub

    ''' <summary>
    ''' Row 3 holds the details location as 1 to 4. Any other value leaves _detailsLoc unchanged,
    ''' which on a first run is 0 and so prints no details. Rows 5 and 6 hold the tags and
    ''' approved-by flags; row 4 is not read.
    ''' </summary>
    Private Sub GetDetailsLoc()

        Dim strSQL As String = String.Empty

        strSQL = "SELECT * FROM HDRFTRPgNum ORDER BY HDRFTRPgNumID ASC"

        Dim ds As DataTable

        ds = _mainForm.PMFile.Database.ExecuteReader(strSQL)

        Dim dr As DataRow
        'Details Location
        dr = ds.Rows(3)

        Select Case dr("DetailsLoc")
            Case 1
                _detailsLoc = DetailsLoc.AfterPolicyHeader
            Case 2
                _detailsLoc = DetailsLoc.AfterPolicyRef
            Case 3
                _detailsLoc = DetailsLoc.AfterProcedure
            Case 4
                _detailsLoc = DetailsLoc.DontInclude
        End Select

        'Tags
        dr = ds.Rows(5)
        If dr("InsChecked") Then
            _includeFields.Tags = True
        Else
            _includeFields.Tags = False
        End If

        'ApprovedBy
        dr = ds.Rows(6)
        If dr("InsChecked") Then
            _includeFields.Approvedby = True
        Else
            _includeFields.Approvedby = False
        End If


    End Sub

    ''' <summary>
    ''' Always the default page style. This also removes any doc-format offset from a previous run,
    ''' which is why the offset is added again on every run.
    ''' </summary>
    Private Sub GetStyleId()

        _selPageStyleId = PageStyle.DefaultStyleId

    End Sub

#End Region

#Region "Private: Insert Header Footer Page number"

    ''' <summary>
    ''' Header and footer settings filled by GetHeaderFooterConfig and read only by InsertHDR_FTR.
    ''' </summary>
    Private _header As RepHDRFTR
    Private _footer As RepHDRFTR
    Private _pgNumShow As Boolean


    Private _detailsLoc As DetailsLoc      'details location
    ''' <summary>
    ''' Carries the doc-format offset between GetStyleId and the first PrintTreeNode2A call, and the
    ''' decoded id after that.
    ''' </summary>
    Private _selPageStyleId As Integer     'temp selected page style id
    Private _includeFields As PolicyFields 'includeFields (tags & approvedBy)

    ''' <summary>
    ''' Adds document-wide header and footer content to the editor. The header is a one-row,
    ''' two-column table with the text in the first cell and, if enabled, the Policy page logo
    ''' right-aligned in the second. The footer holds the text followed by a page number field when
    ''' page numbers are on. Exceptions inside are swallowed, and editor command 677 runs in every
    ''' case.
    ''' </summary>
    Private Sub InsertHDR_FTR(ByVal Tern1 As SubSystems.TE.Tern)

        Dim POS, LINE As Integer
        Dim ftrLine, ftrPOS, ftrLine1, ftrPOS1, hdrLine, hdrPOS As Integer
        Dim hdrLine1, hdrPOS1 As Integer
        Dim headerLine1, headerPOS1, pgLine, pgPOS, pgLine1, pgPOS1 As Integer

        Dim hdr, ftr, pg As Boolean
        Dim startSect, spag, epag, SSCNT As Integer
        Dim extraMargin As Integer

        Try

            If _header.Show = HTRFTRShow.Yes Then

                hdr = True

                ' Header and footer are reached through TerPosHdrFtrEx with different selector
                ' characters; the first argument is 0 for both.
                Tern1.TerPosHdrFtrEx(0, Chr(17), 0, True)           'begin_HDR


                Tern1.TerCreateTable(1, 2, True)

                Dim hdrTableTopLine As Integer
                hdrTableTopLine = 0
                Dim hdrTableRowHAlign As Integer
                hdrTableRowHAlign = 0
                Dim hdrTableRowHeight As Integer
                hdrTableRowHeight = 0


                Tern1.TerGetTablePos(hdrTableTopLine, hdrTableRowHAlign, hdrTableRowHeight)



                ' Formatting is set before the text goes in at the cursor after table creation, so
                ' the header text is 8-point Times New Roman black.
                SetHeaderStyle(Tern1)
                Tern1.InsertTerText(_header.Text, True)


                Dim LogoPFDrow As DataRow
                ' The logo lookup uses _selPageStyleId as last written by PrintTreeNode2A, that
                ' is, the decoded id without the doc-format offset.
                LogoPFDrow = Logo.GetLogoDataRow(_selPageStyleId, "Policy")


                If Not LogoPFDrow Is Nothing Then
                    If LogoPFDrow("Show") Then
                        'insert logo
                        Tern1.TerPosTable(hdrTableTopLine, 0, 1, 0, True)

                        Tern1.SetTerParaFmt(2, True, True)
                        Tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & LogoPFDrow("FileName")), True, 0, True)


                    End If

                End If

            End If

            If _footer.Show = HTRFTRShow.Yes Then
                ftr = True

                'begin_FTR
                Tern1.TerPosHdrFtrEx(0, Chr(16), 0, True)

                ' Same 8-point black font as the header, with the footer's own character and
                ' paragraph codes.
                SetFooterStyle(Tern1)
                Tern1.InsertTerText(_footer.Text, True)
            End If

            If _pgNumShow Then

                ' The page number goes into the footer area as well, using 1 instead of 0 as the
                ' last selector argument.
                Tern1.TerPosHdrFtrEx(0, Chr(16), 1, True)

                Tern1.GetTerCursorPos(ftrLine, ftrPOS)

                ' The " - Page " separator is added only when footer text was written; with page
                ' numbers alone the field stands by itself.
                If ftr Then
                    Tern1.InsertTerText(" - Page ", True)
                End If

                Tern1.TerCommand(719)

                Tern1.GetTerCursorPos(ftrLine1, ftrPOS1)

                ' The whole footer paragraph is selected and restyled so the inserted page number
                ' matches the footer text.
                Tern1.TerSelectParaText(True)
                SetFooterStyle(Tern1)
                Tern1.DeselectTerText(True)

            End If

        Catch ex As Exception
        End Try

        Tern1.TerCommand(677)

    End Sub


    Private Sub InsertHDR_FTR_old(ByVal Tern1 As SubSystems.TE.Tern)

        Dim POS, LINE As Integer
        Dim ftrLine, ftrPOS, ftrLine1, ftrPOS1, hdrLine, hdrPOS As Integer
        Dim hdrLine1, hdrPOS1 As Integer
        Dim headerLine1, headerPOS1, pgLine, pgPOS, pgLine1, pgPOS1 As Integer

        Dim hdr, ftr, pg As Boolean
        Dim startSect, spag, epag, SSCNT As Integer
        Dim pgRange() As Object
        Dim extraMargin As Integer

        Try
            startSect = 1

            Tern1.TerGetPageCount(epag, spag)

            Dim cursect, psect, pcnt As Integer
            Dim orient, tWidth As Integer

            psect = -1
            pcnt = 0

            For i = 0 To epag - 1
                'get page section
                cursect = Tern1.TerGetPageSect(i)
                If cursect <> psect Then
                    psect = cursect
                    pcnt += 1
                    If pcnt > startSect Then
                        SSCNT += 1
                    End If
                Else
                End If
            Next

            psect = -1
            pcnt = 0


            Dim BlHDRPrinted, BlFTRPrinted As Boolean

            Dim sPage As Integer

            For i = 0 To epag - 1
                'get page section
                cursect = Tern1.TerGetPageSect(i)
                If cursect <> psect Then
                    psect = cursect
                    pcnt += 1
                    If pcnt > startSect Then
                        'Page 1 handle other process/edit
                        Tern1.TerGetPageOrientEx(i, tWidth, orient)

                        '-----------------------------------------
                        If _header.Show = HTRFTRShow.Yes Then
                            BlHDRPrinted = True

                            sPage = Tern1.TerGetSeqSect(cursect)

                            Tern1.TerPosHdrFtr(sPage, True, 0, True)

                            SetHeaderStyle(Tern1)
                            Tern1.InsertTerText(_header.Text, True)

                            Tern1.TerInsertDrawObject(3, 0, -1, tWidth - (Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * RightMarginPixels), -1)
                            Tern1.TerCommand(677)
                        End If

                        If _footer.Show = HTRFTRShow.Yes Then
                            BlFTRPrinted = True

                            Tern1.TerPosHdrFtr(Tern1.TerGetSeqSect(cursect), False, 0, True)
                            SetFooterStyle(Tern1)
                            Tern1.InsertTerText(_footer.Text, True)

                            Tern1.TerInsertDrawObject(3, 0, -100, tWidth - (Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * RightMarginPixels), -1)

                            Tern1.TerCommand(677)
                        End If

                        If _pgNumShow Then

                            Tern1.TerPosHdrFtr(Tern1.TerGetSeqSect(cursect), False, 1, True)

                            Tern1.GetTerCursorPos(ftrLine, ftrPOS)

                            If BlFTRPrinted Then
                                Tern1.InsertTerText("   ", True)
                            End If

                            Tern1.TerCommand(719)

                            Tern1.GetTerCursorPos(ftrLine1, ftrPOS1)

                            Tern1.TerSelectParaText(True)
                            SetFooterStyle(Tern1)
                            Tern1.DeselectTerText(True)


                            If Not BlFTRPrinted Then
                                Tern1.TerInsertDrawObject(3, 0, -100, tWidth - (Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * RightMarginPixels), -1)
                            End If

                            Tern1.TerCommand(677)
                        End If

                    End If
                Else
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsertHDR_FTR", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Fixed header look of black 8-point Times New Roman. Callers apply it before inserting text
    ''' so the new text takes this formatting.
    ''' </summary>
    Private Sub SetHeaderStyle(ByVal Tern1 As SubSystems.TE.Tern)
        Tern1.SetTerColor(Color.Black, True)
        Tern1.SetTerFont("Times New Roman", True)
        Tern1.SetTerPointSize(8, True)
        Tern1.SetTerParaFmt(1024, True, True)
    End Sub

    ''' <summary>
    ''' Fixed footer look, used both before the footer text and again on the paragraph holding the
    ''' page number.
    ''' </summary>
    Private Sub SetFooterStyle(ByVal Tern1 As SubSystems.TE.Tern)
        Tern1.SetTerColor(Color.Black, True)
        Tern1.SetTerFont("Times New Roman", True)
        Tern1.SetTerPointSize(8, True)
        Tern1.SetTerCharStyle(4, True, True)
        Tern1.SetTerParaFmt(2, True, True)
    End Sub

#End Region

#Region "Private: HTML left html"

    ''' <summary>
    ''' Writes the first half of left.html: the page styles, the two tree-menu scripts and an open
    ''' script block with its settings. The tree entries written through LeftHtml during traversal
    ''' fall inside that open block, and BuildUpLeftHtm_2 closes it.
    ''' </summary>
    Private Sub BuildUpLeftHtm_1(ByVal leftHtm As StreamWriter)
        leftHtm.WriteLine("<HTML>")
        leftHtm.WriteLine("<HEAD>")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "<STYLE>")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "BODY {")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "background-color: white;}")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "TD {")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "font-size: 10pt;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "font-family: verdana,helvetica;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "text-decoration: none;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "white-space:nowrap;}")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "A {")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "text-decoration: none;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "color: black;}")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & ".specialClass {")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "font-family:garamond;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "font-size:12pt;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "color:green;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "font-weight:bold;")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(3) & "text-decoration:underline}")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "</STYLE>")
        ' The scripts are referenced relative to left.html, so they must sit in the export folder,
        ' where the HTMLExport copy places the template files.
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "<SCRIPT src=""ua.js""></SCRIPT>")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "<SCRIPT src=""ftiens4.js""></SCRIPT>")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "<script type=""text/javascript"" language=javascript>")
        ' Settings written as globals into the open script block, ahead of the entries the
        ' traversal appends.
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "    USETEXTLINKS = 1")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "    STARTALLOPEN = 0")
        leftHtm.WriteLine(clsCommonMod.AddvbTab(2) & "    ICONPATH = ''")

    End Sub

    ''' <summary>
    ''' Closes the script block left open by BuildUpLeftHtm_1 and writes the page body. It must run
    ''' after traversal, or the tree entries would fall outside the script.
    ''' </summary>
    Private Sub BuildUpLeftHtm_2(ByVal leftHtm As StreamWriter)
        leftHtm.WriteLine(clsCommonMod.AddvbTab(1) & "</script>")
        leftHtm.WriteLine("</HEAD>")
        leftHtm.WriteLine("<BODY topmargin=""16"" marginheight=""16"">")
        leftHtm.WriteLine("<!--")
        leftHtm.WriteLine("<DIV style=""position:absolute; top:0; left:0;""><TABLE border=0><TR><TD><FONT size=-2><A style=""font-size:7pt;text-decoration:none;color:silver"" href=""http://www.treemenu.net/"" target=_blank>Javascript Tree Menu</A></FONT></TD></TR></TABLE></DIV>")
        leftHtm.WriteLine("-->")
        leftHtm.WriteLine("<DIV style=""position:absolute; top:0; left:0; visibility:hidden;""><TABLE border=0><TR><TD><FONT size=-2><A style=""font-size:7pt;text-decoration:none;color:silver"" href=""http://www.treemenu.net/"" target=_blank>Javascript Tree Menu</A></FONT></TD></TR></TABLE></DIV>")
        ' initializeDocument is called from the body once all tree entries have been defined in
        ' the head script.
        leftHtm.WriteLine("<SCRIPT>initializeDocument()</SCRIPT>")
        leftHtm.WriteLine("</BODY>")
        leftHtm.WriteLine("</HTML>")
    End Sub

#End Region

    ''' <summary>
    ''' Answers TerMergeFields. Field names are matched case-insensitively through ToUpper.
    ''' COMPANYNAME gives the consultant's long name in the Consultant edition and the company name
    ''' otherwise. CLIENTCOMPANYNAME gives the client's name in the Consultant edition and the
    ''' company name otherwise. Returning False leaves any other field to the editor.
    ''' </summary>
    Private Function _tern1_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles _tern1.MergeData
        If name.ToUpper = "COMPANYNAME" Then
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                data = GINIConsultantDetailsDtTable.Rows(0)("ConLong")
            Else
                data = GINICompanyDetailsDtTable.Rows(0)("BusiEntityName")

            End If
            Return True
        ElseIf name.ToUpper = "CLIENTCOMPANYNAME" Then
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                data = PMClientDetailsDtTable.Rows(0)("BusiEntityName")
            Else
                data = GINICompanyDetailsDtTable.Rows(0)("BusiEntityName")

            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' E-mail variant of the RTF build. It prepares the main editor the same way but delegates
    ''' traversal to PolicyTree.TraverseTreeNodes2_Email and does not use sb. The TOC goes in at the
    ''' position PolicyTree records (TocBeginLine, TocBeginCol) without a tocloc lookup or title.
    ''' The result is saved to CompiledPoliciesPath, and success is recorded in IsDraftingSuccessful.
    ''' </summary>
    Private Sub _progressBarFormToEmail_RunCompilation() Handles _progressBarFormToEmail.RunCompilation

        Try


            _tern1 = _mainForm.Tern1

            GetHeaderFooterConfig()
            GetPageNumConfig()
            GetDetailsLoc()
            GetStyleId()

            _mainForm.PolicyTree.HandBook = Me

            _tern1.Data = String.Empty
            _tern1.BackColor = Color.White
            _tern1.ReadOnlyMode = False
            _tern1.SetTerFont("Arial", True)
            _tern1.SetTerPointSize(11, True)

            _mainForm.TernWin.SetMarginsOfAllSections(_tern1)

            Dim HdgStyleId As Integer
            HdgStyleId = _mainForm.TernWin.EditListNumbering()
            _mainForm.TernWin.EditHeadingStyle(HdgStyleId)

            'area 1
            _mainForm.TernWin.EditFieldStyle(_selPageStyleId)          'if contains policy node
            'area 2-5
            _mainForm.TernWin.EditNormalStyle()

            ' The e-mail dialog's own progress bar is set up here, not the one used by the RTF and
            ' HTML builds.
            _progressBarFormToEmail.ProgressBar1.Style = ProgressBarStyle.Continuous

            If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                _progressBarFormToEmail.ProgressBar1.Maximum = _mainForm.PolicyTree.NodeCount

            Else
                ' With a selection the maximum is one more than the selection count; for example,
                ' 5 selected policies give 6.
                _progressBarFormToEmail.ProgressBar1.Maximum = _mainForm.PolicyTree.WhatToCompileArr.Count + 1

            End If

            _mainForm.PolicyTree.ProgressBarForm = _progressBarFormToEmail
            _mainForm.PolicyTree.DetailsLoc = _detailsLoc
            _mainForm.PolicyTree.IncludeFields = _includeFields

            _mainForm.PolicyTree.InitJointDt()
            '--------------------------------------------------------------------------------
            _mainForm.PolicyTree.TraverseTreeNodes2_Email(0, -1, _selPageStyleId)

            ' Raises MergeData on the main editor, answered by _tern1_MergeData, before the TOC is
            ' generated.
            _tern1.TerMergeFields("MergeFields", "MergeData", True)

            _progressBarFormToEmail.Label1.Text = "Inserting table of content..."
            _progressBarFormToEmail.Label1.Refresh()
            _tern1.SetTerCursorPos(_mainForm.PolicyTree.TocBeginLine, _mainForm.PolicyTree.TocBeginCol, True)
            _tern1.TerInsertToc(True)

            With _mainForm.TernWin          'edit TOC pagelevel Style
                .EditTocNStyle("toc 1")
                .EditTocNStyle("toc 2")
                .EditTocNStyle("toc 3")
                .EditTocNStyle("toc 4")
                .EditTocNStyle("toc 5")
                .EditTocNStyle("toc 6")
                .EditTocNStyle("toc 7")
                .EditTocNStyle("toc 8")
                .EditTocNStyle("toc 9")
            End With

            _progressBarFormToEmail.Label1.Text = "Inserting header and footer..."
            _progressBarFormToEmail.Label1.Refresh()
            InsertHDR_FTR(_tern1)

            _tern1.TerRepaginate(True)
            _tern1.TerPosPage(0)

            _progressBarFormToEmail.Label1.Text = ""
            _progressBarFormToEmail.Label1.Refresh()

            ' The dialog is closed before the file is written, so saving happens after the
            ' progress display is gone.
            _progressBarFormToEmail.Close()

            _mainForm.Tern1.TerSetOutputFormat(2)

            ' SaveTerFile writes the compiled document to CompiledPoliciesPath after the output
            ' format is set. Only a True result marks the draft as successful.
            If _mainForm.Tern1.SaveTerFile(CompiledPoliciesPath) Then

                _isDraftingSuccessful = True
            End If

            'Put back the filterTagsTV to Docking UI
            _mainForm.PolicyTree.OpenSelectedTreeNode(False)
            ' Restores docking content C, the split container and the first layout row, the same
            ' layout reset the HTML build performs.
            _mainForm.DockingManager.ShowContent(_mainForm.C)
            _mainForm.SplitContainer1.Panel1Collapsed = False
            _mainForm.TableLayoutPanel1.RowStyles(0).Height = 0

            _mainForm.TabControl1.SelectedIndex = 1

        Catch ex As Exception
            ' On error the message is shown and IsDraftingSuccessful keeps the False value set in
            ' CompileToEmail.
            MessageBox.Show(ex.Message, "Error in _progressBarFormToEmail_RunCompilation", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            _progressBarFormToEmail.Close()
            _mainForm.PolicyTree.OpenSelectedTreeNode(False)
            _mainForm.DockingManager.ShowContent(_mainForm.C)
            _mainForm.SplitContainer1.Panel1Collapsed = False
            _mainForm.TableLayoutPanel1.RowStyles(0).Height = 0
            _mainForm.TabControl1.SelectedIndex = 1

        Finally

        End Try
    End Sub

End Class
