Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Imports SubSystems.TE
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Menus
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits DotNetMagicForm

    ''' <summary>
    ''' Handles the end of an in-place rename. A blank result is refused by setting e.Cancel, which
    ''' keeps the node's old text. Otherwise the new text is stored and the tree is rebuilt.
    ''' </summary>
    Private Sub TreeControl1_AfterLabelEdit(ByVal tc As TreeControl, ByVal e As LabelEditEventArgs) Handles _
        TreeControl1.AfterLabelEdit
        ' Trimming first means a label of only spaces counts as blank. For example, "   " trims to
        ' "" and the rename is cancelled.
        If String.IsNullOrEmpty(e.Label.Trim) Then
            e.Cancel = True

            MessageBox.Show("Cannot be blank.", ProdTitle, MessageBoxButtons.OK, _
                            MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        Else

            ' The order matters here. The text is written first, and then RefreshPolicyTree
            ' rebuilds the nodes. Because of the rebuild, the edited node has to be selected again
            ' by its id afterwards.
            _policyTree.UpdateSelectedTreeNodeText(e.Label)
            _policyTree.RefreshPolicyTree()
            ' The id is read before CurPolicyTreeId is cleared to 0. This way the same node can
            ' still be reselected even though the stored current id no longer holds it.
            Dim nodId As Integer = _policyTree.CurPolicyTreeId
            _policyTree.CurPolicyTreeId = 0
            _policyTree.SelectNode(nodId)
        End If

    End Sub

    ''' <summary>
    ''' Selecting a node, for example with the keyboard, goes through the same path as a mouse
    ''' click. Either way ends in OpenSelectedTreeNode(False).
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As TreeControl, ByVal e As NodeEventArgs) Handles _
        TreeControl1.AfterSelect
        TreeControl1_Click(tc, e)
    End Sub

    ''' <summary>
    ''' One handler serves three menu items. It adds a heading under the selected node after
    ''' checking the demo limit and the depth limit, then asks for a name in a dialog.
    ''' </summary>
    Private Sub AddNewHeadingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        AddNewHeadingToolStripMenuItem.Click, AddNewHeadingToolStripMenuItem1.Click, AddNewHeadingToolStripMenuItem2.Click
        ' In the demo version nothing is added. Enabling Timer6 defers the evaluation message to
        ' Timer6_Tick. The same pattern is used by every guarded command in this class.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        ' When no node is selected, the command does nothing and shows no message.
        If Not TreeControl1.SelectedNode Is Nothing Then
            ' Only a depth of exactly 9, as reported by GetDepthLevel, is refused. At any other
            ' reported depth the dialog opens.
            If _policyTree.GetDepthLevel(TreeControl1.SelectedNode) = 9 Then
                MessageBox.Show("The " & Terminology.Heading _
                                & " is limited to the level of depth of 9 in " & Terminology.Policy & " tree.", _
                                ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            ' The selected node's Tag carries its TNodeInfo. AddNewHeading receives this TNodeInfo
            ' rather than the tree node itself.
            Dim nodInf As PolicyTree.TNodeInfo = CType(TreeControl1.SelectedNode.Tag, PolicyTree.TNodeInfo)
            Dim nodId As Integer
            Dim newHeadingForm As New AddNewHeadingForm

            ' The dialog gets a reference back to this form before it is shown.
            newHeadingForm.MainForm = Me

            ' A heading is added only when the dialog returns OK. The name is trimmed, so " Scope
            ' " is stored as "Scope".
            If newHeadingForm.ShowDialog = DialogResult.OK Then
                ' AddNewHeading returns the new node's id. The tree is then rebuilt, and the id is
                ' the only way to select the new node afterwards.
                nodId = _policyTree.AddNewHeading(nodInf, newHeadingForm.headingNameTextBox.Text.Trim)
                _policyTree.RefreshPolicyTree()
                _policyTree.SelectNode(nodId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the heading command, with the same demo and depth-9 guards. The only difference is
    ''' that GlobalINIInst.UseWizard chooses which of two dialogs collects the new policy.
    ''' </summary>
    Private Sub AddNewPolicyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        AddNewPolicyToolStripMenuItem.Click, AddNewPolicyToolStripMenuItem1.Click, AddNewPolicyToolStripMenuItem2.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If Not TreeControl1.SelectedNode Is Nothing Then
            If _policyTree.GetDepthLevel(TreeControl1.SelectedNode) = 9 Then
                MessageBox.Show("The " & Terminology.Policy _
                                & " is limited to the level of depth of 9 in " & Terminology.Policy & " tree.", _
                                ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Dim nodInf As PolicyTree.TNodeInfo = CType(TreeControl1.SelectedNode.Tag, PolicyTree.TNodeInfo)
            Dim nodId As Integer

            ' Each dialog type is paired with its own add method. AddNewPolicy takes the wizard
            ' form, and AddNewPolicyWithBlank takes the blank form. Swapping the pairs would hand
            ' a method the wrong form type.
            If GlobalINIInst.UseWizard = True Then
                Dim addPolForm As New AddNewPolicyForm

                addPolForm.MainForm = Me

                If addPolForm.ShowDialog = DialogResult.OK Then
                    nodId = _policyTree.AddNewPolicy(nodInf, addPolForm)
                    _policyTree.RefreshPolicyTree()
                    _policyTree.SelectNode(nodId)
                End If
            Else
                Dim addPolForm As New AddNewPolicyWithBlank

                addPolForm.MainForm = Me

                If addPolForm.ShowDialog = DialogResult.OK Then
                    nodId = _policyTree.AddNewPolicyWithBlank(nodInf, addPolForm)
                    _policyTree.RefreshPolicyTree()
                    _policyTree.SelectNode(nodId)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reacts to editor actions, but only when ActionType is 1. Every other action type passes
    ''' through untouched.
    ''' </summary>
    Private Sub _tern1_Action(ByVal Sender As Object, ByVal ActionType As Integer, ByVal ActionId As Integer) Handles _
        _tern1.Action

        If ActionType = 1 Then
            ' Ids 606 and 607 are checked only while no report generation is in progress. While a
            ' report is being generated, this branch is skipped entirely.
            If (ActionId = 606 Or ActionId = 607) AndAlso _isRepGenInProgress = False Then
                If IsDemoVersion Then
                    Timer6.Enabled = True
                    Exit Sub
                Else
                    ' The node type is compared case-insensitively with the name of
                    ' EnumNodeType.Policy. The message appears only when three things are all
                    ' true: the node is a policy, the editor is read-only, and the status combo is
                    ' at index 0.
                    If String.Compare( _
                        _policyTree.CurTreeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), _
                        True) = 0 _
                        AndAlso (_tern1.ReadOnlyMode = True And statusComboBox.SelectedIndex = 0) Then
                        MessageBox.Show("This policy text is Read-Only because its status is 'Accepted'." _
                                        & vbCrLf & vbCrLf & "To edit the policy change the selection in the " _
                                        & "[STATUS] combo box above.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                        MessageBoxDefaultButton.Button1)

                        Exit Sub
                    End If
                End If

            ElseIf ActionId = 629 Then
                If IsDemoVersion Then
                    Timer6.Enabled = True
                    Exit Sub
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a double-click, TerGetSelection reports the selection's start and end as row and
    ''' column pairs. Equal pairs mean only a caret is present, so Cut and Copy are disabled. The
    ''' context-menu items are left alone here; Tern1_UpdateToolbar sets them.
    ''' </summary>
    Private Sub Tern1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles _tern1.DoubleClick
        Dim startRow As Integer
        Dim startCol As Integer
        Dim endRow As Integer
        Dim endCol As Integer

        Tern1.TerGetSelection(startRow, startCol, endRow, endCol)

        If startRow = endRow And startCol = endCol Then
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

    Private Sub Tern1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _tern1.KeyDown
        ' During report generation, every key passes through this handler unchecked.
        If _isRepGenInProgress = False Then
            If IsDemoVersion Then
                ' In the demo version every key press is suppressed. The evaluation message is
                ' started only for keys pressed without Ctrl or Shift. For example, Ctrl+V or
                ' Shift+A is swallowed silently.
                e.SuppressKeyPress = True
                If e.Control = False And e.Shift = False Then
                    Timer6.Enabled = True
                End If
                Exit Sub
            Else
                ' Uses the same three-part test as the Action handler for Ids 606 and 607: a
                ' policy node, a read-only editor, and the status combo at index 0.
                If String.Compare(
                    _policyTree.CurTreeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy),
                    True) = 0 _
                    AndAlso (_tern1.ReadOnlyMode = True And statusComboBox.SelectedIndex = 0) Then
                    MessageBox.Show("This policy text is Read-Only because its status is 'Accepted'." _
                                    & vbCrLf & vbCrLf & "To edit the policy change the selection in the [STATUS] combo box above.",
                                    ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right-click, this prepares and shows the editor's context menu. It first drops the
    ''' current selection if the click landed outside it, then shows the field-update item only for
    ''' table-of-contents styles.
    ''' </summary>
    Private Sub Tern1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _tern1.MouseClick
        Dim startRow As Integer
        Dim startCol As Integer
        Dim endRow As Integer
        Dim endCol As Integer

        Dim index As Integer = 0
        Dim rowPointY As Integer
        Dim rowPointX As Integer
        Dim cellStartPos As Integer
        Dim selectionStartPosX As Integer
        Dim selectionStartPosY As Integer
        Dim selectionEndPosX As Integer
        Dim selectionEndPosY As Integer
        Dim paraStyle As Integer
        Dim effectiveStyleId As Integer
        Dim colorVal As Color
        Dim leftMargin As Integer
        Dim relIndent As Integer
        Dim absIndent As Integer
        Dim indent1 As Integer
        Dim justmode As Integer
        Dim numtabs As Integer
        Dim styleName As String = String.Empty
        Dim styleId As Integer

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If IsDemoVersion Then
                Timer6.Enabled = True
                Exit Sub
            End If
            ' The selection ends and the caret are each turned into pixel points using
            ' TerTextPosToPix with mode 2. This lets the caret be compared against the selection
            ' on screen. Here cellStartPos receives the caret's y value.
            Tern1.TerGetSelection(startRow, startCol, endRow, endCol)
            Tern1.GetTerCursorPos(rowPointY, index)

            Tern1.TerTextPosToPix(2, startRow, startCol, selectionStartPosX, selectionStartPosY)
            Tern1.TerTextPosToPix(2, endRow, endCol, selectionEndPosX, selectionEndPosY)
            Tern1.TerTextPosToPix(2, rowPointY, index, rowPointX, cellStartPos)

            With _ternWin
                ' Of the many ByRef outputs, only styleId is used in this method. The same call
                ' also overwrites the shared spacing and line-spacing fields and _ternWin.flags.
                Tern1.TerGetParaInfo4(
                rowPointY, False, effectiveStyleId, justmode, indent1, numtabs, styleId, absIndent, relIndent, leftMargin,
                _spaceBefore, _spaceAfter, _spaceBetween, .flags, paraStyle, colorVal, _lineSpacing)

            End With

            ' The hit test runs only when the selection's two ends differ in pixels, which means
            ' something is actually selected.
            If selectionStartPosX <> selectionEndPosX Or selectionStartPosY <> selectionEndPosY Then
                ' SwapCoordinates is called in two cases: when the start lies below the end, or
                ' when both are on one line and the start is to the right. The tests that follow
                ' treat start as the upper-left end. For example, a backward drag from (200,40) to
                ' (50,20) is handed to SwapCoordinates.
                If selectionStartPosY > selectionEndPosY Then
                    _ternWin.SwapCoordinates(selectionStartPosX, selectionStartPosY, selectionEndPosX, selectionEndPosY)
                ElseIf selectionStartPosY = selectionEndPosY Then
                    If selectionStartPosX > selectionEndPosX Then _
                        _ternWin.SwapCoordinates(selectionStartPosX, selectionStartPosY, selectionEndPosX, selectionEndPosY)
                End If
                ' If the caret's y lies above the first line or below the last, the selection is
                ' dropped. On a one-line selection, x must also lie between both ends. On the
                ' first line only the left bound applies, and on the last line only the right
                ' bound. Lines in between always keep the selection.
                If cellStartPos < selectionStartPosY Or cellStartPos > selectionEndPosY Then
                    Tern1.DeselectTerText(True)
                ElseIf cellStartPos = selectionStartPosY And cellStartPos = selectionEndPosY Then
                    If rowPointX < selectionStartPosX Or rowPointX > selectionEndPosX Then
                        Tern1.DeselectTerText(True)
                    End If
                ElseIf cellStartPos = selectionStartPosY Then
                    If rowPointX < selectionStartPosX Then
                        Tern1.DeselectTerText(True)
                    End If
                ElseIf cellStartPos = selectionEndPosY Then
                    If rowPointX > selectionEndPosX Then
                        Tern1.DeselectTerText(True)
                    End If
                End If
            End If

            ' The style name is read for the paragraph style id found at the caret.
            Tern1.TerGetStyleInfo(styleId, styleName, 0)
            ' A style counts as a table-of-contents style when it starts with "TOC" in any case
            ' and has a digit at index 4. For example, "TOC 1" shows the Update Field item. "TOC
            ' Heading" has 'H' at index 4 and "TOC1" is only four characters long, so both hide
            ' it.
            If styleName.ToUpper.StartsWith("TOC") AndAlso styleName.Length > 4 AndAlso IsNumeric(styleName.Substring(4, 1)) Then
                ToolStripSeparator23.Visible = True
                UpdateFieldToolStripMenuItem.Visible = True
            Else
                ToolStripSeparator23.Visible = False
                UpdateFieldToolStripMenuItem.Visible = False
            End If

            ' The menu is placed at the click point, measured relative to Tern1.
            Tern1ContextMenuStrip.Show(Tern1, e.Location.X, e.Location.Y)
        End If
    End Sub

    Private Sub Tern1_Preprocess(ByVal Sender As Object, ByVal ActionType As Integer, ByVal ActionId As Integer) _
        Handles _tern1.Preprocess
        If _isRepGenInProgress = False Then
            If IsDemoVersion Then
                If ActionType = 1 And ActionId = 763 Then
                    Tern1.TerIgnoreCommand()
                    Timer6.Enabled = True
                    Exit Sub
                ElseIf ActionType = 1 And ActionId = 606 Then
                    Tern1.TerIgnoreCommand()
                    Timer6.Enabled = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks a zoom step from the editor's width, but only after the main window has been
    ''' activated. The steps are: 780 or more gives 100, 737–779 gives 85, 694–736 gives 80, 659–693
    ''' gives 75, 613–658 gives 70, and below 613 gives 65. For example, a width of 700 sets 80%.
    ''' </summary>
    Private Sub Tern1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles _tern1.Resize
        If _isMainWinActivated = True Then
            If Tern1.Size.Width >= 780 Then
                Tern1.TerSetZoom(100)
            ElseIf Tern1.Size.Width < 780 And Tern1.Size.Width >= 737 Then
                Tern1.TerSetZoom(85)
            ElseIf Tern1.Size.Width < 737 And Tern1.Size.Width >= 694 Then
                Tern1.TerSetZoom(80)
            ElseIf Tern1.Size.Width < 694 And Tern1.Size.Width >= 659 Then
                Tern1.TerSetZoom(75)
            ElseIf Tern1.Size.Width < 659 And Tern1.Size.Width >= 613 Then
                Tern1.TerSetZoom(70)
            ElseIf Tern1.Size.Width < 613 Then
                Tern1.TerSetZoom(65)
            End If

            ' The zoom value is read back by calling TerSetZoom with -2, then shown in the combo
            ' with a "%" sign appended. For example, 80 is shown as "80%".
            ZoomToolStripComboBox.Text = CType(Tern1.TerSetZoom(-2), String) & "%"
        End If
    End Sub

    Private Sub TreeControl1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TreeControl1.Click
        ' Passes False to OpenSelectedTreeNode. The Save command passes True instead.
        _policyTree.OpenSelectedTreeNode(False)
    End Sub

    ''' <summary>
    ''' effects is passed ByRef. Setting it to None in the demo version is what refuses the drag
    ''' inside the editor. During report generation it is left as the editor set it.
    ''' </summary>
    Private Sub Tern1_TextDrag(ByVal Sender As Object, ByRef effects As System.Windows.Forms.DragDropEffects) _
        Handles _tern1.TextDrag

        If _isRepGenInProgress = False Then
            If IsDemoVersion Then
                effects = DragDropEffects.None
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the editor asks for its toolbar to be refreshed. It recomputes
    ''' _isProtectedTextSelected, enables Cut, Copy and Paste across the menu, toolbar and context
    ''' menu, and syncs the font, style, alignment and bullet controls to the caret. It returns at
    ''' once while _isPMFileOpened is False.
    ''' </summary>
    Private Sub Tern1_UpdateToolbar(ByVal Sender As Object) Handles _tern1.UpdateToolbar
        Dim startRow As Integer
        Dim startCol As Integer
        Dim endRow As Integer
        Dim endCol As Integer
        Dim protBlockLen As Integer
        Dim index As Integer = 0
        Dim rowPointY As Integer
        Dim rowPointX As Integer
        Dim cellStartPos As Integer
        Dim protStartPos As Integer
        Dim protEndPos As Integer
        Dim selectionStartPosX As Integer
        Dim selectionStartPosY As Integer
        Dim selectionEndPosX As Integer
        Dim selectionEndPosY As Integer
        Dim paraStyle As Integer
        Dim effectiveStyleId As Integer
        Dim colorVal As Color
        Dim currentLine As Integer
        Dim leftMargin As Integer
        Dim rightMargin As Integer
        Dim tabStop As Integer
        Dim relIndent As Integer
        Dim absIndent As Integer
        Dim indent1 As Integer
        Dim justmode As Integer
        Dim numtabs As Integer
        Dim numbulletid As Integer
        Dim bulletid As Integer
        Dim obeyParaSettings As Boolean
        Dim styleId As Integer
        Dim bulletAttrib As Integer

        If _isPMFileOpened = False Then Exit Sub

        Tern1.TerGetSelection(startRow, startCol, endRow, endCol)
        Tern1.GetTerCursorPos(rowPointY, index)

        ' The flag is reset on every pass, so a True left from an earlier selection does not carry
        ' over. Cut, Copy, Paste and the style and font handlers all refuse to act while it is
        ' True.
        _isProtectedTextSelected = False

        Dim protCurRow As Integer
        Dim protCurCol As Integer
        ' Walks every block of style 512, starting from row 0, column 0, since both search
        ' variables begin at zero. TerLocateStyle returns each block's start and length. The
        ' search then moves to one past the block's end. For example, a block starting at absolute
        ' position 100 with length 10 resumes the search at 111.
        While Tern1.TerLocateStyle(512, protCurRow, protCurCol, protBlockLen)
            Dim protAfterCurEndPos As Integer = Tern1.TerRowColToAbs(protCurRow, protCurCol) + protBlockLen + 1
            ' With no selection, a block counts only if it starts exactly at the caret's row and
            ' column.
            If startRow = endRow And startCol = endCol Then
                If protCurRow = rowPointY And protCurCol = index Then
                    _isProtectedTextSelected = True
                    Exit While
                End If
            Else
                protStartPos = Tern1.TerRowColToAbs(startRow, startCol)
                protEndPos = Tern1.TerRowColToAbs(endRow, endCol)

                Dim protStartPosOfPresProtTxt As Integer = Tern1.TerRowColToAbs(protCurRow, protCurCol)
                Dim protEndPosOfPresProtTxt As Integer = protStartPosOfPresProtTxt + protBlockLen - 1

                ' For a forward selection, a block counts if its start lies in [start, end). For
                ' example, with a selection from 50 to 120, a block starting at 100 counts, but
                ' one starting at 120 does not.
                If protStartPos < protEndPos Then
                    If protStartPosOfPresProtTxt >= protStartPos And protStartPosOfPresProtTxt < protEndPos Then
                        _isProtectedTextSelected = True
                        Exit While
                    End If
                ElseIf protStartPos > protEndPos Then
                    If protEndPosOfPresProtTxt < protStartPos And protEndPosOfPresProtTxt >= protEndPos Then
                        _isProtectedTextSelected = True
                        Exit While
                    End If
                End If
            End If
            Tern1.TerAbsToRowCol(protAfterCurEndPos, protCurRow, protCurCol)
        End While

        ' The same caret-only test as Tern1_DoubleClick is used here, applied to all six Cut and
        ' Copy items.
        If startRow = endRow And startCol = endCol Then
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

        ' Paste is offered when the clipboard holds either text or an image. For example, a
        ' clipboard holding only files disables it.
        If System.Windows.Forms.Clipboard.ContainsText = False And System.Windows.Forms.Clipboard.ContainsImage = False Then
            PasteToolStripMenuItem.Enabled = False
            PasteToolStripButton.Enabled = False
            PasteContextMenuItem.Enabled = False
        Else
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripButton.Enabled = True
            PasteContextMenuItem.Enabled = True
        End If

        Tern1.TerTextPosToPix(2, startRow, startCol, selectionStartPosX, selectionStartPosY)
        Tern1.TerTextPosToPix(2, endRow, endCol, selectionEndPosX, selectionEndPosY)
        Tern1.TerTextPosToPix(2, rowPointY, index, rowPointX, cellStartPos)

        ' The font at the caret is read into _ternWin.TypeFace, FontSize and FontStyle, plus the
        ' text and background colours. FontToolStripComboBox_DropDownClosed later compares the
        ' chosen font against this TypeFace.
        _curFontID = Tern1.TerGetEffectiveFont()
        Tern1.GetFontInfo(_curFontID, _ternWin.TypeFace, _ternWin.FontSize, _ternWin.FontStyle)
        Tern1.TerGetTextColor(_curFontID, _textColor, _textBkColor)

        With _ternWin
            ' The styleId returned here is the value that is passed to UpdateStyleComboBox below.
            Tern1.TerGetParaInfo4(
            rowPointY, False, effectiveStyleId, justmode, indent1, numtabs, styleId, absIndent, relIndent, leftMargin,
            _spaceBefore, _spaceAfter, _spaceBetween, .flags, paraStyle, colorVal, _lineSpacing)

        End With

        ' The line info is read first because currentLine is the input to TerGetBulletInfo.
        ' TerGetBulletInfo then overwrites paraStyle, and UpdateNumBulletButtons receives that
        ' overwritten value, not the one from TerGetParaInfo4.
        Tern1.TerGetLineInfo(rowPointY, currentLine, rightMargin, tabStop, numtabs, justmode, indent1, relIndent, leftMargin)

        Tern1.TerGetBulletInfo(1, currentLine, obeyParaSettings, numbulletid, bulletid, paraStyle, bulletAttrib)

        _ternWin.UpdateStyleComboBox(styleId)
        _ternWin.UpdateFontComboBox()
        _ternWin.UpdateSizeComboBox()
        _ternWin.UpdateFontStyleButtons()
        _ternWin.UpdateParaAlignmentButtons()
        _ternWin.UpdateNumBulletButtons(numbulletid, paraStyle, obeyParaSettings)
    End Sub

    Private Sub Timer6_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer6.Tick
        ' The timer is disabled before the modal dialog opens. Otherwise further ticks during
        ' ShowDialog would open the dialog again.
        Timer6.Enabled = False
        Dim evalMsgBoxForm As New frmEvalMsgBox

        evalMsgBoxForm.MainForm = Me
        evalMsgBoxForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Editor commands act on the policy tab when TabControl1 is at index 1. On the document tab
    ''' (index 2), the resource library is TabControl3 at index 0. Other tab indexes do nothing.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        UndoToolStripMenuItem.Click, UndoContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        ' On the policy tab, read-only text is refused. Otherwise command 638 is sent to Tern1.
        If TabControl1.SelectedIndex = 1 Then   'policy tab
            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Tern1.TerCommand(638)

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                If Tern2.ReadOnlyMode = True Then
                    MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same tab and read-only rules as Undo, but sends command 747.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        RedoToolStripMenuItem.Click, RedoContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 1 Then   'policy tab
            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Tern1.TerCommand(747)

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                If Tern2.ReadOnlyMode = True Then
                    MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like Undo, but it also refuses when _isProtectedTextSelected was set by the last toolbar
    ''' update. Tern1 is repainted after command 628.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        CutToolStripMenuItem.Click, CutToolStripButton.Click, CutContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 1 Then   'policies tab
            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Tern1.TerCommand(628)
            Tern1.Refresh()

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                If Tern2.ReadOnlyMode = True Then
                    MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike Cut and Paste, there is no read-only check. Only protected text is refused. On the
    ''' resource library tab, command 629 runs on Tern2 directly.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        CopyToolStripMenuItem.Click, CopyToolStripButton.Click, CopyContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 1 Then   'policies tab
            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Tern1.TerCommand(629)
            Tern1.Refresh()

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                Tern2.TerCommand(629)
                Tern2.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same read-only and protected-text guards as Cut, then sends command 630 to Tern1
    ''' and repaints it.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        PasteToolStripMenuItem.Click, PasteToolStripButton.Click, PasteContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 1 Then   'policies tab
            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            Tern1.TerCommand(630)
            Tern1.Refresh()

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                If Tern2.ReadOnlyMode = True Then
                    MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no demo or read-only guard. It sends command 625 to whichever editor the active tab
    ''' uses.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        SelectAllToolStripMenuItem.Click, SelectAllContextMenuItem.Click
        If TabControl1.SelectedIndex = 1 Then   'policies tab
            Tern1.TerCommand(625)
            Tern1.Refresh()

        ElseIf TabControl1.SelectedIndex = 2 Then   'document
            If TabControl3.SelectedIndex = 0 Then   'resource library
                Tern2.TerCommand(625)
                Tern2.Refresh()
            End If
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        ' The visible pane is judged by the height of row 0 in TableLayoutPanel1. A height of 0
        ' means the policies pane is showing. Anything else falls through to the handbook export
        ' button.
        If TableLayoutPanel1.RowStyles(0).Height = 0 Then    'policies tab showing
            ' Only after a successful save is CurPolicyTreeId cleared and the node opened again
            ' with True.
            If _policyTree.SaveCurrentTreeNode(False, Nothing) = True Then
                _policyTree.CurPolicyTreeId = 0
                _policyTree.OpenSelectedTreeNode(True)
            End If
        Else        'document
            ExportHandbookToolStripButton.PerformClick()
        End If

    End Sub

    Private Sub RenameTheNodeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        RenameTheNodeToolStripMenuItem.Click, RenameThePolicyToolStripMenuItem.Click, RenameThePolicyToolStripMenuItem1.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If Not TreeControl1.SelectedNode Is Nothing Then
            ' BeginEdit starts the in-place rename. The new text is checked and stored in
            ' TreeControl1_AfterLabelEdit.
            TreeControl1.SelectedNode.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the chosen style differs, ignoring case, from _ternWin.CurStyleItem. Each
    ''' refusal puts the combo back to the current style, so the combo never shows a style that was
    ''' not applied. Exceptions are shown with the handler's name as the caption.
    ''' </summary>
    Private Sub StyleToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles _
        StyleToolStripComboBox.DropDownClosed
        Try
            If String.Compare(_ternWin.CurStyleItem, StyleToolStripComboBox.SelectedItem.ToString(), _
                              True) <> 0 Then
                If Tern1.ReadOnlyMode = True Then
                    StyleToolStripComboBox.SelectedItem = _ternWin.CurStyleItem

                    MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

                If _isProtectedTextSelected Then
                    StyleToolStripComboBox.SelectedItem = _ternWin.CurStyleItem

                    MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

                ' ProtectedFieldStyle is refused by name, ignoring case. Users cannot apply it
                ' from the combo.
                If String.Compare(StyleToolStripComboBox.SelectedItem.ToString, "ProtectedFieldStyle", _
                                  True) = 0 Then
                    StyleToolStripComboBox.SelectedItem = _ternWin.CurStyleItem

                    MessageBox.Show("This style cannot be applied.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

                ' The style is applied only when CurStyleItem is not empty. The name is turned
                ' into an id with TerGetStyleId before TerSelectParaStyle is called.
                If StyleToolStripComboBox.SelectedItem IsNot Nothing AndAlso
                    Not String.IsNullOrEmpty(Me.TernWin.CurStyleItem) AndAlso _
                    Me.TernWin.CurStyleItem.ToUpper <> StyleToolStripComboBox.SelectedItem.ToString().ToUpper Then
                    Tern1.TerSelectParaStyle(Tern1.TerGetStyleId(StyleToolStripComboBox.SelectedItem.ToString), True)

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StyleToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Refuses read-only or protected text. Otherwise it marks PolicyBodyTextStyleModified only
    ''' when the typeface really changes, ignoring case. Even when the typeface is unchanged, the
    ''' font is still applied to Tern1 and focus returns to Tern1.
    ''' </summary>
    Private Sub FontToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles _
        FontToolStripComboBox.DropDownClosed
        Try
            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            If FontToolStripComboBox.SelectedItem IsNot Nothing Then
                If String.Compare(_ternWin.TypeFace, FontToolStripComboBox.SelectedItem.ToString, True) <> 0 Then
                    _policyTree.PolicyBodyTextStyleModified = True
                End If

                Tern1.SetTerFont(FontToolStripComboBox.SelectedItem.ToString, True)
            End If

            Tern1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub FontToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FontToolStripComboBox.KeyDown

        Try

            If Tern1.ReadOnlyMode = True Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)

                Exit Sub
            End If

            ' Backspace sets _doFontComboBoxTextUpdate to False. Every key other than Backspace
            ' and Enter sets it to True.
            If e.KeyCode = Keys.Back Then
                _doFontComboBoxTextUpdate = False

            ElseIf e.KeyCode = Keys.Enter Then
                ' On Enter, the text selection in the combo is cleared. A warning is shown only
                ' when _fontExists is False and the typed text is not blank.
                FontToolStripComboBox.SelectionLength = 0

                If _fontExists = False Then
                    If Not String.IsNullOrEmpty(Trim(FontToolStripComboBox.Text)) Then
                        MessageBox.Show("The font '" & FontToolStripComboBox.Text & "' is not available on your system.", _
                                        ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                        MessageBoxDefaultButton.Button1)
                    End If
                End If

                ' Enter puts the combo back to _prevFontComboSelIndex and returns focus to the
                ' editor. This happens whether or not the typed font exists.
                FontToolStripComboBox.SelectedIndex = _prevFontComboSelIndex
                Tern1.Focus()

            Else        'update font combo's box value as the combo's drop down
                'box enumerates items with each key press
                _doFontComboBoxTextUpdate = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_KeyDown", MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
End Class
