Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing.Color

Imports BRADANOR_Product_Activation.clsActivation

Imports SubSystems.TE


Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Main Form Events"

    ''' <summary>
    ''' Handles the main window's events for the handbook editor (Tern1), the read-only resource
    ''' library viewer (_tern2 and Tern2) and its PDF browser, and the admin dialogs. Tab changes
    ''' turn menus and buttons on or off. Editor events keep the toolbar, context menu and zoom in
    ''' step with the cursor and the window size. Each admin option first passes
    ''' isValidAdminPassword and then saves the open policy node before its dialog opens. Changes
    ''' that affect how policies render finish by setting _policyTree.CurPolicyTreeId to 0 and
    ''' calling OpenSelectedTreeNode. Demo builds start Timer6 and leave instead of running the
    ''' blocked feature, and SelectedIndex values outside 0 to 2 change nothing here.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        ' Tab 0 turns off every editing, saving and printing command, tab 1 turns them on for the
        ' handbook, and tab 2 (resource library) allows only print and preview.
        Select Case TabControl1.SelectedIndex
            Case 0
                ToolStripLabel4.Visible = False
                styleListToolStripComboBox.Visible = False
                ToolStripLabel5.Visible = False
                SaveToolStripMenuItem.Enabled = False
                PrintToolStripMenuItem.Enabled = False
                PrintPreviewToolStripMenuItem.Enabled = False
                EditToolStripMenuItem.Enabled = False
                PolicyToolStripMenuItem.Enabled = False
                InsertToolStripMenuItem.Enabled = False
                FormatToolStripMenuItem.Enabled = False
                SaveToolStripButton.Enabled = False
                PrintToolStripButton.Enabled = False
                CutToolStripButton.Enabled = False
                CopyToolStripButton.Enabled = False
                PasteToolStripButton.Enabled = False
                goBackwardToolStripButton.Enabled = False
                policyToolStripSplitButton.Enabled = False
                goForwardToolStripButton.Enabled = False
            Case 1
                ' The style labels and combo box show only when row 0 of TableLayoutPanel1 has
                ' height 0, the layout this code treats as the main handbook view.
                If TableLayoutPanel1.RowStyles(0).Height = 0 Then ' Main
                    ToolStripLabel4.Visible = True
                    styleListToolStripComboBox.Visible = True
                    ToolStripLabel5.Visible = True
                End If
                SaveToolStripMenuItem.Enabled = True
                PrintToolStripMenuItem.Enabled = True
                PrintPreviewToolStripMenuItem.Enabled = True
                EditToolStripMenuItem.Enabled = True
                ' Policy commands need the main view and also a collapsed Panel1 in
                ' SplitContainer4, so both must hold before they are enabled.
                If TableLayoutPanel1.RowStyles(0).Height = 0 And SplitContainer4.Panel1Collapsed = True Then
                    PolicyToolStripMenuItem.Enabled = True
                End If
                InsertToolStripMenuItem.Enabled = True
                FormatToolStripMenuItem.Enabled = True
                SaveToolStripButton.Enabled = True
                PrintToolStripButton.Enabled = True
                CutToolStripButton.Enabled = True
                CopyToolStripButton.Enabled = True
                PasteToolStripButton.Enabled = True
                goBackwardToolStripButton.Enabled = True
                If TableLayoutPanel1.RowStyles(0).Height = 0 And SplitContainer4.Panel1Collapsed = True Then
                    policyToolStripSplitButton.Enabled = True
                End If
                goForwardToolStripButton.Enabled = True
            ' EditToolStripMenuItem follows the library's RTF or PDF sub-tab, as in
            ' TabControl3_SelectionChanged.
            Case 2
                EditToolStripMenuItem.Enabled = (TabControl3.SelectedIndex = 0)
                ToolStripLabel4.Visible = False
                styleListToolStripComboBox.Visible = False
                ToolStripLabel5.Visible = False
                SaveToolStripMenuItem.Enabled = False
                PrintToolStripMenuItem.Enabled = True
                PrintPreviewToolStripMenuItem.Enabled = True
                PolicyToolStripMenuItem.Enabled = False
                InsertToolStripMenuItem.Enabled = False
                FormatToolStripMenuItem.Enabled = False
                SaveToolStripButton.Enabled = False
                PrintToolStripButton.Enabled = True
                CutToolStripButton.Enabled = False
                CopyToolStripButton.Enabled = False
                PasteToolStripButton.Enabled = False
                goBackwardToolStripButton.Enabled = False
                policyToolStripSplitButton.Enabled = False
                goForwardToolStripButton.Enabled = False
        End Select
    End Sub

    '****************************************************************
    '	Purpose: The current selected style will be queried and 
    '             the active page style will be changed when 
    '             the user select another style in style combo box
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub styleListToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles styleListToolStripComboBox.DropDownClosed
        ' The comparison ignores case, so closing the drop-down on the same style, or on the same
        ' name in other letter case, does not reload anything.
        If String.Compare(_curPageStyle, styleListToolStripComboBox.SelectedItem.ToString, True) <> 0 Then
            ' The name is mapped to its id before _curPageStyle is updated, and the policy tree is
            ' then reopened so the open policy renders with the new default page style.
            PageStyle.DefaultStyleId = PageStyle.GetPageStyleIdFromPageStyleName(styleListToolStripComboBox.SelectedItem.ToString)
            _curPageStyle = styleListToolStripComboBox.SelectedItem.ToString
            _policyTree.CurPolicyTreeId = 0
            _policyTree.OpenSelectedTreeNode(True)
        End If
    End Sub

    '****************************************************************
    '	Purpose: To allow users to edit cover, header, and style.
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub EditStylesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditStylesToolStripMenuItem.Click
        ' Runs in a fixed order: admin password check, save of the current policy, the modal style
        ' editor, and a reload only if that editor returns OK.
        Dim EditCoverHeaderPolicyInst As EditCoverHeaderPolicyForm
        Dim Ret2 As DialogResult

        ' Checking for admin pwd
        If Not isValidAdminPassword() Then Exit Sub
        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        EditCoverHeaderPolicyInst = New EditCoverHeaderPolicyForm
        EditCoverHeaderPolicyInst.MainForm = Me
        Ret2 = EditCoverHeaderPolicyInst.ShowDialog()

        If Ret2 = Windows.Forms.DialogResult.OK Then
            ' The page style, page, font set and logo data are reinitialized before the combo box
            ' is refilled, so the list shows the styles as the dialog saved them.
            PageStyle.Initialize()
            Pages.Initialize()
            FontSet.Initialize()
            Logo.Initialize()
            PopulateStyleListToolStripComboBox()
            ' The open node is reloaded only in the main view. In other views the new styles take
            ' effect the next time a policy opens.
            If TableLayoutPanel1.RowStyles(0).Height = 0 Then ' Main
                _policyTree.CurPolicyTreeId = 0
                _policyTree.OpenSelectedTreeNode(False)
            End If
        End If
    End Sub

    '****************************************************************
    '	Purpose: To insert a page break
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub PageBreakToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageBreakToolStripMenuItem.Click
        ' Like every insert command, this one checks the demo block and then read-only mode before
        ' it changes the document.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If Tern1.ReadOnlyMode = True Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Tern1.TerPageBreak(True)
        ' The page break is inserted first and the document is then repaginated, so page layout
        ' and page counts include the new break.
        Tern1.TerRepaginate(True)
    End Sub

    '****************************************************************
    '	Purpose: To insert a file into the current policy
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub FileToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem1.Click
        ' Holds a second editor instance that is used only to read a Word file before its content
        ' is moved into Tern1.
        Dim Tern7Inst As SubSystems.TE.Tern

        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If Tern1.ReadOnlyMode = True Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        With OpenFileDialog1
            .Title = "Select File To Insert"
            .Filter = "Rich Text Format (*.rtf)|*.rtf|Text Format (*.txt)|*.txt|MS Word (*.docx)|*.docx"
            .FilterIndex = 1
            .FileName = ""
        End With
        ' Upper-casing the extension makes the test ignore case, so "Notes.Rtf" counts as RTF. Any
        ' extension other than .rtf or .txt falls through to the Word reader below.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Check if rtf or txt format
            If (UCase(Path.GetExtension(OpenFileDialog1.FileName)) = ".RTF") Then
                Tern1.TerInsertRtfFile(OpenFileDialog1.FileName, -1, -1, True)
            ElseIf (UCase(Path.GetExtension(OpenFileDialog1.FileName)) = ".TXT") Then
                ' Text files are read in the system code page unless a byte order mark names
                ' another encoding, so accented and other non-ASCII characters are kept.
                Tern1.InsertTerText(File.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.Default), True)
            Else
                ' The file is loaded into a separate editor, and its Data buffer is then inserted
                ' at the current position of Tern1. A file it cannot read shows a message and
                ' leaves Tern1 unchanged.
                Tern7Inst = New SubSystems.TE.Tern()
                Try
                    Tern7Inst.ReadTerFile(OpenFileDialog1.FileName)
                    Tern1.InsertRtfBuf(Tern7Inst.Data, -1, -1, True)
                Catch e2 As Exception
                    MsgBox("Fail to insert MS Word." & vbCrLf & e2.Message, MsgBoxStyle.Information, "Fail insert")
                End Try
                Tern7Inst.Dispose()
                Tern7Inst = Nothing
            End If
            ' Repagination runs after every successful dialog choice, including one whose Word
            ' insert failed.
            Tern1.TerRepaginate(True)
        End If
    End Sub

    '****************************************************************
    '	Purpose: To allow policies to be updated with pictures
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub PictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureToolStripMenuItem.Click
        ' Goes through the same demo and read-only checks as the page-break and file inserts
        ' before it opens the picture dialog.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If Tern1.ReadOnlyMode = True Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        With OpenFileDialog1
            .Title = "Select Picture To Insert"
            ' FilterIndex 1 selects the "All" entry, so any file can be chosen, and the editor's
            ' insert call receives it whatever its type.
            .Filter = "All (*.*)|*.*|Bitmap Files (*.BMP)|*.BMP|Windows Meta Files (*.WMF)|*.WMF|JPEG Files (*.JPG;*.JPEG)|*.JPG;*.JPEG|PNG Files (*.PNG)|*.PNG|GIF Files (*.GIF)|*.GIF|Enhanced Meta Files (*.EMF)|*.EMF|Windows Icon Files (*.ICO)|*.ICO|Tag Image Format Files (*.TIF)|*.TIF"
            .FilterIndex = 1
            .FileName = ""
        End With
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Tern1.TerInsertPictureFile(OpenFileDialog1.FileName, True, 0, True)
        End If
    End Sub

    ''' <summary>
    ''' Each library tree node's Tag holds the FileInfo of its document. Nothing is passed to the
    ''' viewer when the node has no Tag or the click lands on empty space.
    ''' </summary>
    Private Sub TreeControl2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeControl2.Click
        Dim FileNameInfo As FileInfo

        If Not TreeControl2.SelectedNode Is Nothing Then
            If Not TreeControl2.SelectedNode.Tag Is Nothing Then
                FileNameInfo = TreeControl2.SelectedNode.Tag
                ' TabControl3 index 0 shows the library as RTF in the editor, and index 1 shows it
                ' as PDF in the web browser. Other indexes open nothing.
                If TabControl3.SelectedIndex = 0 Then ' rtf
                    OpenRTFInTernWindow(FileNameInfo)
                ElseIf TabControl3.SelectedIndex = 1 Then  ' pdf
                    OpenPDFInWebBrowser(FileNameInfo)
                End If
            Else
                If TabControl3.SelectedIndex = 0 Then ' rtf
                    OpenRTFInTernWindow(Nothing)
                ElseIf TabControl3.SelectedIndex = 1 Then  ' pdf
                    OpenPDFInWebBrowser(Nothing)
                End If
            End If
        Else ' Clicked on blank area of the treeview
            If TabControl3.SelectedIndex = 0 Then ' rtf
                OpenRTFInTernWindow(Nothing)
            ElseIf TabControl3.SelectedIndex = 1 Then  ' pdf
                OpenPDFInWebBrowser(Nothing)
            End If
        End If
    End Sub
#End Region
#Region "Tern Events"

    ''' <summary>
    ''' Cut and copy are disabled when the selection start equals its end (a bare caret), and
    ''' enabled when some text is selected.
    ''' </summary>
    Private Sub _tern2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tern2.DoubleClick
        Dim pos1x, pos2x, pos1y, pos2y As Integer

        _tern2.TerGetSelection(pos1y, pos1x, pos2y, pos2x)
        If (pos1y = pos2y And pos1x = pos2x) Then
            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
        End If
    End Sub

    '****************************************************************
    '	Purpose: To display a message to the user. i.e. The resource is Read-Only
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub _tern2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _tern2.KeyDown
        ' Fires on every key press in the library viewer and sends the user to the handbook's
        ' policy tree to edit content there.
        MessageBox.Show("This resource is Read-Only." & vbCrLf & "To use and modify this policy select the HANDBOOK tab on the left-hand side and then click the POLICY TREE icon.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Supplies the text for the merge fields in library documents. A field is matched by name in
    ''' any letter case. Returning True means data was filled in, and False leaves unknown fields to
    ''' the editor.
    ''' </summary>
    Private Function _tern2_MergeData(ByVal Sender As System.Object, ByVal name As String, ByRef data As String) As Boolean Handles _tern2.MergeData
        If String.Compare(name, "Title", True) = 0 Then
            ' The Title field is given the literal word "Title", while the other named fields take
            ' the user's current terminology.
            data = "Title"
            Return True
        ElseIf String.Compare(name, "Policy", True) = 0 Then
            data = Terminology.Policy
            Return True
        ElseIf String.Compare(name, "Purpose", True) = 0 Then
            data = Terminology.Purpose
            Return True
        ElseIf String.Compare(name, "Scope", True) = 0 Then
            data = Terminology.Scope
            Return True
        ElseIf String.Compare(name, "Procedure", True) = 0 Then
            data = Terminology.Procedure
            Return True
        ElseIf String.Compare(name, "ClientCompanyName", True) = 0 Then
            ' Consultant editions use the client company's name from the first row of the client
            ' details table, and other editions use their own company's name. Both tables must
            ' therefore hold at least one row.
            If _activationInst.MyProdInfo.CurProdEdition = ProductEdition.Consultant Then
                data = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
            Else
                data = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
            End If

            Return True
        End If
        Return False
    End Function

    '****************************************************************
    '	Purpose: Show the context menu on right click
    '	Input: 	
    '	Output: 	
    '	Created: 2005.Nov
    '****************************************************************
    Private Sub _tern2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _tern2.MouseClick
        ' Line and column positions are converted to pixels so the right-click point can be
        ' compared with the selection's on-screen area.
        Dim startLine, startCol, endLine, endCol As Integer
        Dim curLine As Integer, curCol As Integer = 0
        Dim startX, startY, endX, endY, curX, curY As Integer
        Dim leftIndent, rightIndent, firstIndent, tabId, cellId, parentCellId, shading, frameId As Integer
        Dim styleId As Integer, backColor1 As Color, styleName As String = String.Empty, styleType As Integer

        If e.Button = MouseButtons.Right Then
            If IsDemoVersion Then
                Timer6.Enabled = True
                Exit Sub
            End If
            _tern2.TerGetSelection(startLine, startCol, endLine, endCol)
            _tern2.GetTerCursorPos(curLine, curCol)
            _tern2.TerTextPosToPix(2, startLine, startCol, startX, startY)
            _tern2.TerTextPosToPix(2, endLine, endCol, endX, endY)
            _tern2.TerTextPosToPix(2, curLine, curCol, curX, curY)
            ' This call also writes the shared spacing fields (_spaceBefore, _spaceAfter,
            ' _spaceBetween, _lineSpacing) and _ternWin.flags, so it updates form state beyond
            ' these locals.
            _tern2.TerGetParaInfo4(curLine, False, leftIndent, rightIndent, firstIndent, tabId, styleId, cellId, parentCellId, shading, _
                                   _spaceBefore, _spaceAfter, _spaceBetween, _ternWin.flags, frameId, backColor1, _lineSpacing)
            ' Check if any text is selected
            If startX <> endX Or startY <> endY Then
                ' The selection ends are put in reading order so that start lies before end. For
                ' example, a start at y=300 and an end at y=120 are swapped, and so are two ends
                ' on one line with start x=400 and end x=50.
                If startY > endY Then ' Top to bottom
                    _ternWin.SwapCoordinates(startX, startY, endX, endY)

                ElseIf startY = endY Then ' Same line
                    If startX > endX Then  ' Right to left
                        _ternWin.SwapCoordinates(startX, startY, endX, endY)
                    End If
                End If
                ' If mouse click position is not within selected region, deselect the text
                If curY < startY Or curY > endY Then
                    _tern2.DeselectTerText(True)
                ElseIf curY = startY And curY = endY Then
                    If curX < startX Or curX > endX Then _tern2.DeselectTerText(True)
                ElseIf curY = startY Then
                    If curX < startX Then _tern2.DeselectTerText(True)
                ElseIf curY = endY Then
                    If curX > endX Then _tern2.DeselectTerText(True)
                End If
            End If
            _tern2.TerGetStyleInfo(styleId, styleName, styleType)
            ' The "Update field" entry appears only for table-of-contents styles. For "TOC 1" the
            ' character at index 4 is "1", so it matches, while "TOC1" is only 4 characters long
            ' and does not.
            If styleName.ToUpper.StartsWith("TOC") AndAlso styleName.Length > 4 AndAlso IsNumeric(styleName.Substring(4, 1)) Then
                ToolStripSeparator23.Visible = True
                UpdateFieldToolStripMenuItem.Visible = True
            Else
                ToolStripSeparator23.Visible = False
                UpdateFieldToolStripMenuItem.Visible = False
            End If
            Tern1ContextMenuStrip.Show(_tern2, e.Location.X, e.Location.Y)
        End If
    End Sub

    Private Sub _tern2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tern2.Resize
        If _isMainWinActivated Then
            ' Zoom falls in steps as the viewer narrows. For example, a width of 700 is below 737
            ' and at least 694, so it gets 80%. Any width of 780 or more gets 100%, and anything
            ' under 613 gets 65%.
            If _tern2.Size.Width >= 780 Then
                _tern2.TerSetZoom(100)
            ElseIf (_tern2.Size.Width < 780 And _tern2.Size.Width >= 737) Then
                _tern2.TerSetZoom(85)
            ElseIf (_tern2.Size.Width < 737 And _tern2.Size.Width >= 694) Then
                _tern2.TerSetZoom(80)
            ElseIf (_tern2.Size.Width < 694 And _tern2.Size.Width >= 659) Then
                _tern2.TerSetZoom(75)
            ElseIf (_tern2.Size.Width < 659 And _tern2.Size.Width >= 613) Then
                _tern2.TerSetZoom(70)
            ElseIf _tern2.Size.Width < 613 Then
                _tern2.TerSetZoom(65)
            End If
        End If
    End Sub

    '****************************************************************
    '	Purpose: Print 
    '	Input: 	
    '	Output: 	
    '	Created: 	2005.Nov
    '    Modified: 2006.Jan
    '****************************************************************
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click
        ' Sends the print command to whichever view is active. A PDF in the library opens the
        ' browser's print dialog instead of an editor command.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        ' Tab 1 prints the handbook editor. On tab 2, the library's RTF sub-tab prints Tern2, and
        ' tab 0 does nothing.
        If TabControl1.SelectedIndex = 1 Then
            Tern1.TerCommand(643)
        ElseIf TabControl1.SelectedIndex = 2 Then
            If TabControl3.SelectedIndex = 0 Then
                Tern2.TerCommand(643)
            ElseIf TabControl3.SelectedIndex = 1 Then
                WebBrowser1.ShowPrintDialog()
            End If
        End If
    End Sub

    '****************************************************************
    '	Purpose: Print preview 
    '	Input: 	
    '	Output: 	
    '	Created: 2005.Nov
    '    Modified: 2006.Jan
    '****************************************************************
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        ' Preview exists only for the editor views, so the PDF sub-tab and tab 0 give no response.
        If TabControl1.SelectedIndex = 1 Then
            Tern1.TerCommand(717)
        ElseIf TabControl1.SelectedIndex = 2 Then
            If TabControl3.SelectedIndex = 0 Then
                Tern2.TerCommand(717)
            End If
        End If
    End Sub

    Private Sub reportsPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reportsPictureBox.Click
        ' Calls the compile-handbook button handler directly, so both controls run the same code.
        compileHandbookToolStripButton_Click(Me, EventArgs.Empty)
    End Sub

    Private Sub resourceLibraryPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resourceLibraryPictureBox.Click
        Dim endNode As Node = Nothing

        ' The library is built first, and its end node, if one is found, is then selected. The
        ' click handler then loads that node into the viewer before the tab switches to the
        ' library.
        InitResourceLibrary(Me)
        If SearchForEndNode(endNode, Nothing) Then
            endNode.Select()
        End If
        TreeControl2_Click(sender, e)

        TabControl1.SelectedIndex = 2
        ' Preview is turned on here even though the tab change has already set it, keeping it
        ' available after the library opens.
        PrintPreviewToolStripMenuItem.Enabled = True
    End Sub
#End Region
#Region "Edit"

    '****************************************************************
    '	Purpose: To edit consultant(member) details 
    '	Input: 	
    '	Output: 	
    '	Created: 2005.Nov
    '    Modified: 2006.Jan
    '****************************************************************
    Private Sub ConsultantDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultantDetailsToolStripMenuItem.Click
        ' Checking for admin pwd
        If Not isValidAdminPassword() Then Exit Sub

        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        ' Consultant editions edit the consultant's own details, and every other edition edits its
        ' company details in the client form set to the Company user type.
        If _activationInst.MyProdInfo.CurProdEdition = ProductEdition.Consultant Then
            _consultantDetailsForm = New frmConsultantDetails
            _consultantDetailsForm.UserDetailsInst = New clsUserDetails
            _consultantDetailsForm.IsFromMainProgram = True
            _consultantDetailsForm.MainForm = Me
            _consultantDetailsForm.ShowDialog()
        Else
            _clientDetailsForm = New frmClientDetails
            _clientDetailsForm.UsrType = frmClientDetails.UserType.Company
            _clientDetailsForm.UserDetailsInst = New clsUserDetails
            _clientDetailsForm.IsFromMainProgram = True
            _clientDetailsForm.MainForm = Me
            ' The salutation is made optional only when the running assembly is named "PMDotNET"
            ' and the edition's enum name is "Consultant" or "ConsultantAuthor", in any letter
            ' case.
            If My.Application.Info.AssemblyName = "PMDotNET" And _
                (String.Compare(System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), _
                "Consultant", True) = 0 Or _
                String.Compare(System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), _
                "ConsultantAuthor", True) = 0) Then
                _clientDetailsForm.isOptionalSaluation = True
            End If
            _clientDetailsForm.ShowDialog()
        End If

    End Sub

    '****************************************************************
    '	Purpose: To edit company/client details 
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '    Modified: 2006.Jan
    '****************************************************************
    Private Sub ClientDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClientDetailsToolStripMenuItem.Click
        If Not isValidAdminPassword() Then Exit Sub
        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        ' Client details exist only for the Consultant edition. Other editions still pass the
        ' password check and save the policy, but then no dialog opens.
        If _activationInst.MyProdInfo.CurProdEdition = ProductEdition.Consultant Then
            _clientDetailsForm = New frmClientDetails
            _clientDetailsForm.UsrType = frmClientDetails.UserType.Client
            _clientDetailsForm.UserDetailsInst = New clsUserDetails
            ' Only this form is given the open handbook file (_pmFile), because client details are
            ' edited against that handbook.
            _clientDetailsForm.PMFile = _pmFile
            _clientDetailsForm.MainForm = Me
            If My.Application.Info.AssemblyName = "PMDotNET" And _
                (String.Compare(System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), _
                "Consultant", True) = 0 Or _
                String.Compare(System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), _
                "ConsultantAuthor", True) = 0) Then
                _clientDetailsForm.isOptionalSaluation = True
            End If
            _clientDetailsForm.ShowDialog()
        End If
    End Sub

#End Region
#Region "View"

    Private Sub TerminologyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminologyToolStripMenuItem.Click
        If Not isValidAdminPassword() Then
            Exit Sub
        End If

        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        ' Opens the terminology editor only after the password check and the save above, in the
        ' same order as the other admin options.
        OpenEditTerminology()

    End Sub
#End Region
#Region "Insert"
#Region "Employee Routine"

    '****************************************************************
    '	Purpose: To create mstUserID table if the table does not exist.
    '	Input: 	
    '	Output: 	
    '	Created: 2005.Nov
    '****************************************************************
    Private Sub CreateMstUserID()
        ' Prepares the employee database at the handbook's employee path with the mstUserID table
        ' and an ADMIN row.
        Dim dbInst As clsDatabase
        Dim dt As DataTable
        Dim employeeDBFilePath As String = Path.Combine(_pmFile.EmployeeDbFilePath, _pmFile.EmployeeDbFileName)

        dbInst = New clsDatabase(employeeDBFilePath, "ADMIN", "")
        Dim sqlStatement As String = ""
        Dim sqlErr As String

        ' ******************************************************
        ' Master mstUserID Table
        ' ******************************************************
        sqlStatement = "create table mstUserID (" & _
         "UserID Text(20), " & _
         "UserPWD Text(20), " & _
         "EmployeeTreeID integer, " & _
         "Active YESNO, " & _
         "CONSTRAINT PrimaryKey PRIMARY KEY(UserID) " & _
        ")"
        dbInst.ExecuteNonQuery(sqlStatement)

        sqlErr = ""
        ' The ADMIN row is added only if the query finds none, so running this again does not try
        ' to insert a duplicate key.
        dt = dbInst.ExecuteReader("select * from mstUserID where UserID='ADMIN'")
        If dt.Rows.Count = 0 Then
            sqlStatement = "insert into mstUserID (" & _
             "UserID, " & _
             "UserPWD, " & _
             "EmployeeTreeID, " & _
             "Active" & _
            ") values (" & _
             "'ADMIN', '', 0, " & _
             "TRUE " & _
            ")"
            dbInst.ExecuteNonQuery(sqlStatement)
        End If

        dbInst = Nothing
    End Sub

    '****************************************************************
    '	Purpose: To edit the employees
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub EditEmployeesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEmployeesToolStripMenuItem.Click
        ' After the password check and the save of the current policy, edits the employee list in
        ' a modal dialog. The following updates run only when it returns OK.
        Dim EditEmployeesInst As EditEmployeesForm
        Dim Ret2 As DialogResult

        ' Checking for admin pwd
        If Not isValidAdminPassword() Then Exit Sub

        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        EditEmployeesInst = New EditEmployeesForm
        EditEmployeesInst.MainForm = Me
        Ret2 = EditEmployeesInst.ShowDialog()
        If Ret2 = Windows.Forms.DialogResult.OK Then
            ' The employee tree is synced with the policy tree first, and the employee database is
            ' then stored back into the handbook file, so the saved copy holds the synced data.
            SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree(_pmFile.Database)
            ' Update employee db binary
            _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
            ' Update all created by and modified by fields if the change all policies check box is checked
            If EditEmployeesInst.changeAllPoliciesCheckBox.Checked = True Then
                ' When the "change all policies" box is ticked, the created-by and modified-by
                ' fields of every policy are rewritten, and the open node is reloaded so it shows
                ' the new names.
                _pmFile.UpdateCreatedByModifiedByForAllPolicies()
                _policyTree.CurPolicyTreeId = 0
                _policyTree.OpenSelectedTreeNode(True)
            End If
        End If
    End Sub


#End Region
#End Region
#Region "Tools"
    '****************************************************************
    '	Purpose: Reconfigure the handbook 
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub ReconfigureHandbookToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReconfigureHandbookToolStripMenuItem.Click
        ' Sets whether the wizard is used, based on the radio button chosen in the reconfigure
        ' dialog.
        Dim ReconfigureHandbookForm1 As ReconfigureHandbookForm
        Dim Ret2 As DialogResult

        ' Checking for admin pwd
        If Not isValidAdminPassword() Then Exit Sub

        ' Saving the current policy before entering this option
        If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)

        ReconfigureHandbookForm1 = New ReconfigureHandbookForm
        Ret2 = ReconfigureHandbookForm1.ShowDialog()

        ' On Cancel, or on OK with neither radio button checked, the current UseWizard value stays
        ' as it was.
        If Ret2 = Windows.Forms.DialogResult.OK Then
            If ReconfigureHandbookForm1.RadioButton1.Checked Then
                GlobalINIInst.UseWizard = True
            ElseIf ReconfigureHandbookForm1.RadioButton2.Checked Then
                GlobalINIInst.UseWizard = False
            End If
        End If
    End Sub
#End Region
#Region "Help"
    '****************************************************************
    '	Purpose: To display the About information 
    '	Input: 	
    '	Output: 	
    '	Created:  2005.Nov
    '****************************************************************
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Gives the About box a reference to this form before it opens as a modal dialog.
        Dim AboutBoxInst As AboutBox
        AboutBoxInst = New AboutBox
        AboutBoxInst.MainForm = Me
        AboutBoxInst.ShowDialog()
    End Sub
#End Region
#Region "File Operations Functions"

    '****************************************************************
    '	Purpose: To save the current handbook as 
    '	Input: 	
    '	Output: 	
    '	Created: 2005.Nov
    '    Modified: 2006.Jan
    '****************************************************************
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' The IsDemoVersion flag blocks this command first. A Demo edition reported by activation
        ' is blocked second, with a message.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        Select Case (_activationInst.MyProdInfo.CurProdEdition)
            Case ProductEdition.Demo
                MessageBox.Show("This feature is not allowed in this version.", _
                                 _prodTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            Case Else
                Exit Select
        End Select
        SaveFileDialog1.Title = "Save " & Terminology.Handbook & " As..."
        ' The filter is built from the product title and the product file extension, so only
        ' handbook files are offered in the save dialog.
        SaveFileDialog1.Filter = ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt
        SaveFileDialog1.FileName = String.Empty
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Saving the current policy before copying the file
            If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
            ' Copy source PM file to destination PM file
            If String.Compare(Path.GetFullPath(_pmFile.PmFilePath), Path.GetFullPath(SaveFileDialog1.FileName), True) <> 0 Then
                File.Copy(_pmFile.PmFilePath, SaveFileDialog1.FileName, True)
            End If
            _newOpenForm.IsNew = False
            _newOpenForm.pmFilePath = SaveFileDialog1.FileName
            OpenPMFile(False)
        End If
    End Sub

    Private Sub statusComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles statusComboBox.DropDownClosed
        ' The modified flag is read before the switch, so a document that had no edits can be
        ' marked unmodified again after read-only mode and background colour change.
        Dim modified As Boolean = Tern1.TerIsModified()

        ' Index 0 makes the policy read-only with a light grey background, and any other index
        ' makes it editable with a white background.
        If statusComboBox.SelectedIndex = 0 Then
            Tern1.ReadOnlyMode = True
            Tern1.BackColor = LightGray
            If Not modified Then Tern1.TerSetModify(False)
        Else
            Tern1.ReadOnlyMode = False
            Tern1.BackColor = White
            If Not modified Then Tern1.TerSetModify(False)
        End If

    End Sub

    Private Sub programOptionsPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles programOptionsPictureBox.Click
        ' Runs the reconfigure handler, so the same password check and save happen as with the
        ' menu command.
        ReconfigureHandbookToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub TabPage3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Resize
    End Sub

    ''' <summary>
    ''' The Edit menu is available only on the RTF sub-tab of the library. The PDF view has no text
    ''' editing.
    ''' </summary>
    Private Sub TabControl3_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl3.SelectionChanged
        If TabControl3.SelectedIndex = 0 Then ' RTF
            EditToolStripMenuItem.Enabled = True
        Else ' PDF
            EditToolStripMenuItem.Enabled = False
        End If
    End Sub


#End Region
#Region "Control Tern"

    Private Sub _tern2_TextDrag(ByVal Sender As Object, ByRef effects As System.Windows.Forms.DragDropEffects) Handles _tern2.TextDrag
        ' In demo builds, dragging text out of the library viewer is refused by setting the drop
        ' effect to None. Otherwise the effect is left as the editor set it.
        If IsDemoVersion Then
            effects = Windows.Forms.DragDropEffects.None
        End If
    End Sub

    '****************************************************************
    '	Purpose: Update the all the toolbar buttons and menu items based on the cursor position related with the text.
    '	Input: 	
    '	Output: 	
    '	Created: 2006.Jan
    '****************************************************************
    Private Sub _tern2_UpdateToolbar(ByVal Sender As System.Object) Handles _tern2.UpdateToolbar
        Dim pos1x, pos1y, pos2x, pos2y As Integer, pos3y As Integer
        Dim weight1 As Integer, fontSize As Integer, curRow As Integer
        Dim pos4x As Integer, pos4y As Integer, backColor1 As Color
        Dim count As Integer = 0, col As Integer
        Dim curPage As Integer
        Dim leftIndent, rightIndent, firstIndent, tabId, cellId, parentCellId, shading, frameId As Integer
        Dim styleId As Integer
        Dim numType As Integer, style2 As Integer, size2 As Integer
        Dim isStart As Boolean, lineInfo1 As Integer, color2 As Integer
        Dim pos5x, pos5y, pos6x, pos6y, pos7x, pos7y As Integer

        ' Does nothing until a handbook file is open, so the toolbar is not updated from an empty
        ' editor.
        If _isPMFileOpened = False Then Exit Sub
        _tern2.TerGetSelection(pos4y, pos4x, pos2y, pos2x)

        ' Cut and copy are turned on or off together on the menu, toolbar and context menu. A
        ' selection whose start equals its end counts as empty.
        If pos4y = pos2y And pos4x = pos2x Then
            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            CutContextMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
            CopyContextMenuItem.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            CutContextMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
            CopyContextMenuItem.Enabled = True
        End If

        ' Paste is turned off only when the clipboard holds neither text nor an image. Either kind
        ' is enough to turn it on.
        If Windows.Forms.Clipboard.ContainsText = False And Windows.Forms.Clipboard.ContainsImage = False Then
            PasteToolStripMenuItem.Enabled = False
            PasteToolStripButton.Enabled = False
            PasteContextMenuItem.Enabled = False
        Else
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripButton.Enabled = True
            PasteContextMenuItem.Enabled = True
        End If
        _tern2.GetTerCursorPos(pos3y, count)
        _tern2.TerTextPosToPix(2, pos4y, pos4x, pos6x, pos6y)
        _tern2.TerTextPosToPix(2, pos2y, pos2x, pos7x, pos7y)
        _tern2.TerTextPosToPix(2, pos3y, count, pos5x, pos5y)
        ' The effective font id at the cursor is stored in _curFontID and then used to read the
        ' typeface, size, style and colours into the shared _ternWin fields and _textColor.
        _curFontID = _tern2.TerGetEffectiveFont()
        _tern2.GetFontInfo(_curFontID, _ternWin.TypeFace, _ternWin.FontSize, _ternWin.FontStyle)
        _tern2.TerGetTextColor(_curFontID, _textColor, _textBkColor)
        _tern2.TerGetParaInfo4(pos3y, False, leftIndent, rightIndent, firstIndent, tabId, styleId, cellId, parentCellId, shading, _
                               _spaceBefore, _spaceAfter, _spaceBetween, _ternWin.flags, frameId, backColor1, _lineSpacing)
        ' The line info provides lineInfo1, which is passed to the bullet query to find the
        ' numbering type, style and start flag at the cursor line.
        _tern2.TerGetLineInfo(pos3y, lineInfo1, curPage, pos1x, pos1y, weight1, fontSize, color2, curRow)
        _tern2.TerGetBulletInfo(1, lineInfo1, isStart, numType, size2, style2, col)
        ' The combo boxes and buttons are refreshed only after all the values above have been
        ' read, because these update methods use the fields those calls filled in.
        _ternWin.UpdateStyleComboBox(styleId)
        _ternWin.UpdateFontComboBox()
        _ternWin.UpdateSizeComboBox()
        _ternWin.UpdateFontStyleButtons()
        _ternWin.UpdateParaAlignmentButtons()
        _ternWin.UpdateNumBulletButtons(numType, style2, isStart)
    End Sub

#End Region
End Class
