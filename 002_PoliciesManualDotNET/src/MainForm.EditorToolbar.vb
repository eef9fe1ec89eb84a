Imports System.IO
Imports System.Security.Cryptography
Imports PolicyUtils
Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    ''' <summary>
    ''' Autocompletes the font name as the user types: the first list entry that starts with the
    ''' typed text, ignoring case, is selected and applied to the editor. Its untyped tail is left
    ''' highlighted, so the next keystroke overwrites it. For example, typing "ar" with "Arial" in
    ''' the list fills in "Arial", applies it and selects "ial" (start 2, length 3).
    ''' </summary>
    Private Sub FontToolStripComboBox_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FontToolStripComboBox.TextUpdate

        Dim cnt As Integer
        Dim TmpText As String
        Dim TextLen As Integer

        Try
            ' Every formatting handler here starts with the same two guards. A read-only editor or
            ' a protected selection stops the action with a notice, before any toolbar state or
            ' modified flag is touched.
            If Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' While this flag is off, typing only changes the box text. No lookup is done and
            ' nothing is applied to the editor.
            If _doFontComboBoxTextUpdate Then
                TmpText = LTrim(FontToolStripComboBox.Text)
                ' The length is taken from the trimmed text. It is the start of the highlighted
                ' tail once the box shows the full matched name.
                TextLen = TmpText.Length
                ' Records whether any entry matched. It is reset on every keystroke, so it only
                ' describes the latest text.
                _fontExists = False
                ' Linear search in list order, so the first prefix match wins. Trimmed empty text
                ' matches every entry, which makes an emptied box select the first font in a
                ' non-empty list.
                For cnt = 0 To FontToolStripComboBox.Items.Count - 1
                    If FontToolStripComboBox.Items(cnt).ToString.StartsWith(TmpText, System.StringComparison.OrdinalIgnoreCase) Then
                        _fontExists = True
                        Exit For
                    End If
                Next

                ' When the loop finishes without a match, the VB For counter ends at Items.Count.
                ' That is how this test tells "found" from "not found" without reading
                ' _fontExists.
                If cnt < FontToolStripComboBox.Items.Count Then
                    ' Clearing the selection first makes the next assignment a real index change,
                    ' even when the match is the entry already selected.
                    FontToolStripComboBox.SelectedIndex = -1
                    FontToolStripComboBox.SelectedIndex = cnt
                    _prevFontComboSelIndex = FontToolStripComboBox.SelectedIndex

                    ' The policy body is flagged as modified only when the chosen face differs
                    ' from the editor's current typeface, ignoring case. Re-selecting the same
                    ' font leaves the flag alone.
                    If String.Compare(_ternWin.TypeFace, FontToolStripComboBox.SelectedItem.ToString, True) <> 0 Then
                        _policyTree.PolicyBodyTextStyleModified = True
                    End If
                    Call Tern1.SetTerFont(FontToolStripComboBox.SelectedItem.ToString, True)
                    ' Runs after the box text has been replaced by the full item name, so the
                    ' length difference is exactly the auto-completed part.
                    FontToolStripComboBox.Select(TextLen, (FontToolStripComboBox.Text.Length - TextLen))
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_TextUpdate", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the size picked from the drop-down list. Closing the list without picking leaves
    ''' SelectedItem empty and only moves focus back to the editor.
    ''' </summary>
    Private Sub SizeToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeToolStripComboBox.DropDownClosed
        Try
            If Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If Not SizeToolStripComboBox.SelectedItem Is Nothing Then
                ' The comparison keeps a re-pick of the current size from marking the policy body
                ' as modified. The size is still re-applied either way.
                If _ternWin.FontSize <> CInt(SizeToolStripComboBox.SelectedItem) Then
                    _policyTree.PolicyBodyTextStyleModified = True
                End If
                Call Tern1.SetTerPointSize(CInt(SizeToolStripComboBox.SelectedItem), True)
            End If
            ' Focus goes back to the editor on every close, so typing continues in the text rather
            ' than in the combo box.
            Tern1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SizeToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user type a size that is not in the list and confirm it with Enter. Other keys pass
    ''' through after the guards.
    ''' </summary>
    Private Sub SizeToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SizeToolStripComboBox.KeyDown
        Try
            If Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter Then
                ' IsNumeric accepts decimals, which CInt then rounds half to even. "10.5" becomes
                ' 10 and "11.5" becomes 12. A number too large for Integer makes CInt throw, and
                ' the catch below reports it.
                If IsNumeric(Trim(SizeToolStripComboBox.Text)) Then
                    If _ternWin.FontSize <> CInt(Trim(SizeToolStripComboBox.Text)) Then
                        _policyTree.PolicyBodyTextStyleModified = True
                    End If
                    Call Tern1.SetTerPointSize(CInt(Trim(SizeToolStripComboBox.Text)), True)
                Else
                    ' Non-numeric text is rejected here, but the box keeps the text so the user
                    ' can correct it.
                    MessageBox.Show("This is not a valid number.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                    MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If
                Tern1.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SizeToolStripComboBox_KeyDown", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Bold, italic and underline share one pattern. The button's own check state decides the
    ''' direction: unchecked turns the style on, checked turns it off. The button is then flipped to
    ''' match. The policy body is flagged as modified on every click, even if the text already had
    ''' that style.
    ''' </summary>
    Private Sub BoldToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoldToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        _policyTree.PolicyBodyTextStyleModified = True
        If BoldToolStripButton.CheckState = CheckState.Unchecked Then
            ' The first argument selects the character style. The second turns it on or off. The
            ' three style handlers differ only in that first value.
            Tern1.SetTerCharStyle(2, True, True)
            BoldToolStripButton.CheckState = CheckState.Checked
        Else
            Tern1.SetTerCharStyle(2, False, True)
            BoldToolStripButton.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Same toggle pattern as the bold handler, using this button's style value.
    ''' </summary>
    Private Sub ItalicToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItalicToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        _policyTree.PolicyBodyTextStyleModified = True
        If ItalicToolStripButton.CheckState = CheckState.Unchecked Then
            Tern1.SetTerCharStyle(4, True, True)
            ItalicToolStripButton.CheckState = CheckState.Checked
        Else
            Tern1.SetTerCharStyle(4, False, True)
            ItalicToolStripButton.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Same toggle pattern as the bold handler, using this button's style value.
    ''' </summary>
    Private Sub UnderlineToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnderlineToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        _policyTree.PolicyBodyTextStyleModified = True
        If UnderlineToolStripButton.CheckState = CheckState.Unchecked Then
            Tern1.SetTerCharStyle(1, True, True)
            UnderlineToolStripButton.CheckState = CheckState.Checked
        Else
            Tern1.SetTerCharStyle(1, False, True)
            UnderlineToolStripButton.CheckState = CheckState.Unchecked
        End If

    End Sub


    ''' <summary>
    ''' The four alignment handlers behave like a radio group. Applying an alignment checks only
    ''' that button and clears the other three. Clicking the already-checked button hands off to
    ''' another handler instead of turning alignment off. Left hands off to Justify, and the others
    ''' hand off to Left.
    ''' </summary>
    Private Sub LeftToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Only a click on an unchecked Left button applies left alignment. A click on a checked
        ' Left button falls to the Justify handler below.
        If LeftToolStripButton.CheckState = CheckState.Unchecked Then
            _policyTree.PolicyBodyTextStyleModified = True
            Tern1.SetTerParaFmt(1024, True, True)
            LeftToolStripButton.CheckState = CheckState.Checked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Justify's own checks run again in the called handler. With Left checked and Justify
            ' unchecked, it applies justification and clears Left.
            JustifyToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub CenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CenterToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Applies centring only from the unchecked state. A second click on a checked Centre
        ' button reverts to left alignment through the Left handler.
        If CenterToolStripButton.CheckState = CheckState.Unchecked Then
            _policyTree.PolicyBodyTextStyleModified = True
            Tern1.SetTerParaFmt(1, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Checked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Here Centre is checked, so Left is unchecked in this handler's state. The Left
            ' handler therefore applies left alignment and clears Centre.
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub RightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Same radio-group step as Centre, with this button's paragraph format value.
        If RightToolStripButton.CheckState = CheckState.Unchecked Then
            _policyTree.PolicyBodyTextStyleModified = True
            Tern1.SetTerParaFmt(2, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Checked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Reverts a checked Right button to left alignment through the Left handler.
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub JustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles JustifyToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Applies justification and checks only this button. Like the other three alignment
        ' branches, this branch sets PolicyBodyTextStyleModified.
        If JustifyToolStripButton.CheckState = CheckState.Unchecked Then
            _policyTree.PolicyBodyTextStyleModified = True
            Tern1.SetTerParaFmt(2048, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Checked
        Else
            ' A second click on a checked Justify button reverts to left alignment. The Left
            ' handler's unchecked branch runs, because this branch only ever leaves Justify
            ' checked.
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the menu item, the toolbar button and the context menu item. All three
    ''' are kept in the same check state. Numbering and bullets exclude each other, so the bullet
    ''' controls are cleared first.
    ''' </summary>
    Private Sub NumberingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles NumberingToolStripMenuItem.Click, NumberingToolStripButton.Click, NumberingContextMenuItem.Click
        ' In the demo build the action is replaced by enabling Timer6. No guard message is shown
        ' and no formatting changes.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If
        ' Numbering is applied only when the first tab control shows index 1. On index 2 with the
        ' inner tab at 0, a refusal notice is shown. Any other tab combination does nothing.
        If TabControl1.SelectedIndex = 1 Then
            If Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The bullet controls are cleared unconditionally, even when numbering is being
            ' switched off. Afterwards neither list style shows as checked.
            BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
            BulletsToolStripButton.CheckState = CheckState.Unchecked
            BulletsContextMenuItem.CheckState = CheckState.Unchecked

            ' The direction is read from the toolbar button alone. The menu and context items are
            ' only written to, so they follow the button.
            If NumberingToolStripButton.CheckState = CheckState.Unchecked Then
                ' The first argument turns the list on or off. The rest are the same in both
                ' branches, so only on/off differs between them.
                Tern1.TerSetBulletEx(True, False, 1, 0, 0, True)
                NumberingToolStripMenuItem.CheckState = CheckState.Checked
                NumberingToolStripButton.CheckState = CheckState.Checked
                NumberingContextMenuItem.CheckState = CheckState.Checked
            Else
                Tern1.TerSetBulletEx(False, False, 1, 0, 0, True)
                NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
                NumberingToolStripButton.CheckState = CheckState.Unchecked
                NumberingContextMenuItem.CheckState = CheckState.Unchecked
            End If
        ElseIf TabControl1.SelectedIndex = 2 Then
            If TabControl3.SelectedIndex = 0 Then
                MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the numbering handler for bullets. It is shared by three controls, clears the
    ''' numbering controls first, and toggles from the toolbar button's state.
    ''' </summary>
    Private Sub BulletsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles BulletsToolStripMenuItem.Click, BulletsToolStripButton.Click, BulletsContextMenuItem.Click
        ' The demo build again only enables Timer6 and skips the bullet change.
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If TabControl1.SelectedIndex = 1 Then
            If Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Numbering is cleared before the bullet state is read, so the two list styles are
            ' never both shown as checked.
            NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
            NumberingToolStripButton.CheckState = CheckState.Unchecked
            NumberingContextMenuItem.CheckState = CheckState.Unchecked

            If BulletsToolStripButton.CheckState = CheckState.Unchecked Then
                ' The on and off calls differ only in the first argument. The remaining arguments
                ' are the same for both.
                Tern1.TerSetBulletEx(True, True, 1, 0, 3, True)
                BulletsToolStripMenuItem.CheckState = CheckState.Checked
                BulletsToolStripButton.CheckState = CheckState.Checked
                BulletsContextMenuItem.CheckState = CheckState.Checked
            Else
                Tern1.TerSetBulletEx(False, True, 1, 0, 3, True)
                BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
                BulletsToolStripButton.CheckState = CheckState.Unchecked
                BulletsContextMenuItem.CheckState = CheckState.Unchecked
            End If
        ElseIf TabControl1.SelectedIndex = 2 Then
            If TabControl3.SelectedIndex = 0 Then
                MessageBox.Show("This feature is not allowed in Resource Library.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                ' This exit sits at the end of the handler and the branch, so both paths finish
                ' the same way.
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The two indent handlers differ only in the first argument to ParaLeftIndent. They do not
    ''' touch any toolbar check state or the modified flag.
    ''' </summary>
    Private Sub DecIndentToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecIndentToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Called only after both guards pass, so read-only or protected text is never re-indented.
        Tern1.ParaLeftIndent(False, True)
    End Sub

    Private Sub IncIndentToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IncIndentToolStripButton.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If _isProtectedTextSelected Then
            MessageBox.Show("This feature is not applicable in Protected Text.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                            MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Tern1.ParaLeftIndent(True, True)
    End Sub

    ''' <summary>
    ''' Zoom has no read-only or protected-text guard, because it changes only the view and not the
    ''' document. The list items may carry a trailing percent sign. For example, "150%" is trimmed
    ''' to "150" and applied as 150.
    ''' </summary>
    Private Sub ZoomToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomToolStripComboBox.DropDownClosed
        Try
            Dim value As String

            If Not ZoomToolStripComboBox.SelectedItem Is Nothing Then
                value = CStr(ZoomToolStripComboBox.SelectedItem)
                ' Only one trailing "%" is removed. An item without one is passed to CInt
                ' unchanged.
                If value.EndsWith("%") Then
                    value = value.Substring(0, value.Length - 1)
                End If
                ' A value CInt cannot convert throws and is reported by the catch, leaving the
                ' zoom as it was.
                Tern1.TerSetZoom(CInt(value))
            End If

            Tern1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ZoomToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a typed zoom rate confirmed with Enter, with or without the percent sign. The box is
    ''' rewritten in the list's "n%" form. For example, " 75 " becomes "75%" and zoom 75.
    ''' </summary>
    Private Sub ZoomToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoomToolStripComboBox.KeyDown
        Try
            Dim value As String
            If e.KeyCode = Keys.Enter Then
                value = Trim(ZoomToolStripComboBox.Text)
                If value.EndsWith("%") Then
                    value = value.Substring(0, value.Length - 1)
                End If
                ' Decimals pass IsNumeric and are rounded by CInt. "12.6" shows as "12.6%" but
                ' applies zoom 13.
                If IsNumeric(value) Then
                    ZoomToolStripComboBox.Text = value & "%"
                    Tern1.TerSetZoom(CInt(value))
                Else
                    MessageBox.Show("This is not a valid zoom rate.", ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, _
                                    MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    ' Invalid input is cleared rather than left in the box, unlike the size box,
                    ' which keeps bad text.
                    ZoomToolStripComboBox.Text = String.Empty
                End If
                Tern1.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ZoomToolStripComboBox_KeyDown", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Strips the window down for the compilation view. Policy editing commands are disabled, the
    ''' style list and its labels are hidden, docked panes are hidden, side panels collapse and
    ''' editor tabs are hidden. Row 0 of the table layout opens to 25 pixels.
    ''' MainWinBackToNormalView undoes each of these steps.
    ''' </summary>
    Public Sub MainWinToCompilationView()

        Me.PolicyToolStripMenuItem.Enabled = False
        Me.policyToolStripSplitButton.Enabled = False
        Me.policyTreeContextMenuStrip.Enabled = False
        Me.ToolStripLabel4.Visible = False
        Me.styleListToolStripComboBox.Visible = False
        Me.ToolStripLabel5.Visible = False

        ' Hides every docked content at once. The way back shows only _c, so other docked contents
        ' stay hidden after a round trip.
        _dockingManager.HideAllContents()

        SplitContainer1.Panel1Collapsed = True
        SplitContainer2.Panel1Collapsed = True
        TabControl2.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        ' Row 0 has height only in this view. The normal view sets it back to 0.
        Me.TableLayoutPanel1.RowStyles(0).Height = 25
    End Sub

    ''' <summary>
    ''' Reverses MainWinToCompilationView. isFromOpenPMFile keeps the second split container's first
    ''' panel collapsed. For example, passing True restores everything except that panel.
    ''' </summary>
    Public Sub MainWinBackToNormalView(Optional ByVal isFromOpenPMFile As Boolean = False)

        ' The policy commands come back only while SplitContainer4's first panel is collapsed.
        ' Otherwise they stay disabled after leaving the compilation view.
        If SplitContainer4.Panel1Collapsed Then
            Me.PolicyToolStripMenuItem.Enabled = True
            Me.policyToolStripSplitButton.Enabled = True
            Me.policyTreeContextMenuStrip.Enabled = True
        End If
        Me.ToolStripLabel4.Visible = True
        Me.styleListToolStripComboBox.Visible = True
        Me.ToolStripLabel5.Visible = True

        ' Shows only the _c content. It is not a mirror of HideAllContents.
        _dockingManager.ShowContent(_c)

        SplitContainer1.Panel1Collapsed = False
        If Not isFromOpenPMFile Then
            SplitContainer2.Panel1Collapsed = False
        End If
        TabControl2.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
        ' Collapses row 0 again, the row that the compilation view opened to 25 pixels.
        Me.TableLayoutPanel1.RowStyles(0).Height = 0
    End Sub
    ''' <summary>
    ''' Leaves the compilation view. The normal layout is restored first, then the tree click
    ''' handler runs with this button's sender and arguments, and Page Setup is re-enabled last.
    ''' </summary>
    Private Sub CloseToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripButton.Click
        MainWinBackToNormalView()
        Call TreeControl1_Click(sender, e)
        PageSetupToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Export flow. The export form first chooses the file type, then the save dialog is filtered
    ''' for that type, then the file is written and opened. RTF and HTML are written by the editor
    ''' after its output format is set. PDF goes through SaveReportAsPDF.
    ''' </summary>
    Private Sub ExportHandbookToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportHandbookToolStripButton.Click
        Dim frmExportToc As New ExportTocWinForm()
        Dim objCommon As New clsCommonMod()
        Dim result As Boolean
        Try
            ' The export form gets a reference to this window before it is shown.
            frmExportToc.MainForm = Me
            ' Cancelling the export form ends the handler without showing the save dialog or
            ' changing the editor's output format.
            If frmExportToc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The file name is cleared so a name from an earlier save is not offered again.
                ' The dialog always opens in the user's Documents folder.
                SaveFileDialog1.FileName = String.Empty
                SaveFileDialog1.Title = "Export Plan..."
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

                ' ExpFileType 1, 2 and 3 map to RTF, HTML and PDF, as the labels in the second
                ' Select mark. The output format is set here, before the save dialog. Cancelling
                ' the save dialog therefore leaves the editor on the chosen format. A type outside
                ' 1 to 3 keeps the previous filter and saves nothing.
                Select Case frmExportToc.ExpFileType
                    Case 1
                        Tern1.TerSetOutputFormat(2)
                        SaveFileDialog1.Filter = "RTF files (*.rtf)|*.rtf|All files (*.*)|*.*"
                    Case 2
                        Tern1.TerSetOutputFormat(4)
                        SaveFileDialog1.Filter = "HTML files (*.htm)|*.html;*.htm|All files (*.*)|*.*"
                    Case 3
                        ' The PDF case sets no editor output format, because that file is written
                        ' by SaveReportAsPDF rather than SaveTerFile.
                        SaveFileDialog1.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
                End Select

                ' The same ExpFileType value picks the writer, so the filter and the writer always
                ' match.
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Select Case frmExportToc.ExpFileType
                        Case 1 'RTF
                            result = Tern1.SaveTerFile(SaveFileDialog1.FileName)
                            If result Then
                                ' The file is opened only when the writer reports success and the
                                ' file is on disk. Process.Start opens it in the program Windows
                                ' associates with its extension.
                                If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                    System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                                End If
                            End If
                        Case 2 'HTML
                            result = Tern1.SaveTerFile(SaveFileDialog1.FileName)
                            If result Then
                                If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                    System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                                End If
                            End If
                        Case 3 'PDF
                            ' SaveReportAsPDF receives only the chosen path. Success is judged by
                            ' its Boolean result and then by the file's existence, as for the
                            ' other types.
                            result = SaveReportAsPDF(SaveFileDialog1.FileName)
                            If result Then
                                If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                    System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                                End If
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            ' Failures from the dialogs, the writers or Process.Start all end up in this message
            ' box.
            MessageBox.Show(ex.Message, "Error in ExpRepToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            frmExportToc.Dispose()
        End Try
    End Sub

End Class
