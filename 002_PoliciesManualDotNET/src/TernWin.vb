Public Class TernWin
    Private _mainForm As MainForm
    Private _curStyleItem As String

    ''' <summary>
    ''' Set through TypeFace by the caller; UpdateFontComboBox compares it, ignoring case, against
    ''' the font names listed on the toolbar.
    ''' </summary>
    Private _typeFace As String = String.Empty '1
    ''' <summary>
    ''' Read by UpdateSizeComboBox. A size that is not in the toolbar list is still shown, as free
    ''' text in the combo.
    ''' </summary>
    Private _fontSize As Integer '2
    ''' <summary>
    ''' Holds character styles as a sum of bits. The shown code treats 1 as underline, 2 as bold, 4
    ''' as italic and 8 as strikeout, so 6 means bold plus italic.
    ''' </summary>
    Private _fontStyle As Integer '3
    ''' <summary>
    ''' Callers never write this field. UpdateFontStyleButtons rebuilds it from _fontStyle on every
    ''' call, so it is stale until that method runs.
    ''' </summary>
    Private _fontStyleForFontDiag As System.Drawing.FontStyle '3
    ''' <summary>
    ''' Derived from _flags by UpdateParaAlignmentButtons and only ever 0, 1, 2, 1024 or 2048.
    ''' </summary>
    Private _paraAlignment As Integer '5
    ''' <summary>
    ''' Raw paragraph flags from the caller. UpdateParaAlignmentButtons matches only exact values,
    ''' so flags carrying any other bits leave every alignment button unchecked.
    ''' </summary>
    Private _flags As Integer
    ''' <summary>
    ''' Kept in screen pixels; SetMarginsOfAllSections converts both margins to twips before passing
    ''' them to the editor.
    ''' </summary>
    Private _leftMarginPixels As Integer = 70
    Private _rightMarginPixels As Integer = 70

    ''' <summary>
    ''' Filled only by the one-argument EditHeadingStyle. Its keys are "HandbookStyle" and
    ''' "heading1" to "heading9", written without the space that the style names have. It stays
    ''' Nothing until that method runs.
    ''' </summary>
    Private _headingIdCol As Collection
    ''' <summary>
    ''' Holds the id from the most recent call of either EditFieldStyle overload, so it belongs to
    ''' whichever editor was styled last.
    ''' </summary>
    Private _fieldStyleId As Integer
    ''' <summary>
    ''' Holds the id from whichever EditNormalStyle overload ran last.
    ''' </summary>
    Private _normalStyleId As Integer
    ''' <summary>
    ''' Set by EditProtectedFieldStyle and zero before that.
    ''' </summary>
    Private _protectedFieldStyleId As Integer

    'These local properties can be written into the Action Button too
    ReadOnly Property ProtectedFieldStyleId() As Integer
        Get
            Return _protectedFieldStyleId
        End Get
    End Property
    ReadOnly Property NormalStyleId() As Integer
        Get
            Return _normalStyleId
        End Get
    End Property
    ReadOnly Property FieldStyleId() As Integer
        Get
            Return _fieldStyleId
        End Get
    End Property

    ''' <summary>
    ''' Hands out the live collection. EditHeadingStyle(listOrId) replaces the field with a new
    ''' collection, so a reference taken earlier keeps the old ids.
    ''' </summary>
    ReadOnly Property HeadingIdCol() As Collection
        Get
            Return _headingIdCol
        End Get
    End Property

    ''' <summary>
    ''' Must be assigned before any method that touches Tern1 or the toolbar controls, because those
    ''' methods read _mainForm without checking it for Nothing.
    ''' </summary>
    WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            _mainForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the name of the selected style after UpdateStyleComboBox, or an empty string when the
    ''' style was not found in the list.
    ''' </summary>
    ReadOnly Property CurStyleItem() As String
        Get
            Return _curStyleItem
        End Get
    End Property

    ''' <summary>
    ''' Setting this does not move the toolbar; UpdateFontComboBox has to be called afterwards for
    ''' the combo to follow.
    ''' </summary>
    Property TypeFace() As String
        Get
            Return _typeFace
        End Get
        Set(ByVal Value As String)
            _typeFace = Value
        End Set
    End Property
    ''' <summary>
    ''' Like TypeFace, this only stores the value; UpdateSizeComboBox shows it.
    ''' </summary>
    Property FontSize() As Integer
        Get
            Return _fontSize
        End Get
        Set(ByVal Value As Integer)
            _fontSize = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores the style bit sum; call UpdateFontStyleButtons afterwards to refresh the buttons and
    ''' FontStyleForFontDiag.
    ''' </summary>
    Property FontStyle() As Integer
        Get
            Return _fontStyle
        End Get
        Set(ByVal Value As Integer)
            _fontStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Regular until UpdateFontStyleButtons has run at least once.
    ''' </summary>
    ReadOnly Property FontStyleForFontDiag() As System.Drawing.FontStyle
        Get
            Return _fontStyleForFontDiag
        End Get
    End Property
    ''' <summary>
    ''' Stores raw paragraph flags; UpdateParaAlignmentButtons reads them and sets ParaAlignment.
    ''' </summary>
    Property flags() As Integer
        Get
            Return _flags
        End Get
        Set(ByVal Value As Integer)
            _flags = Value
        End Set
    End Property

    ''' <summary>
    ''' Only meaningful after UpdateParaAlignmentButtons has mapped the current flags.
    ''' </summary>
    ReadOnly Property ParaAlignment() As Integer
        Get
            Return _paraAlignment
        End Get
    End Property
    ''' <summary>
    ''' Configures the main editing pane in one fixed sequence. Every step sits inside a single Try,
    ''' so if any editor call throws, the message box appears and all later settings are skipped,
    ''' leaving the pane partly configured. This is the only initializer that registers custom
    ''' messages.
    ''' </summary>
    Sub InitTern1(ByVal tern1 As SubSystems.TE.Tern)
        Try

            'note: Most of these commands should be set almost immediately after moving
            'to workspace register handler by calling Wedit3_MoveTern
            tern1.TerSetZoom(100)
            ' This flag call and the demo-only flag below are shared by all three Init methods, so
            ' the panes start from the same base flags.
            tern1.TerSetFlags2(True, 512)
            If IsDemoVersion Then tern1.TerSetFlags(True, 2097152)
            tern1.ShowStatusBar = True
            tern1.VertScrollBar = True
            tern1.HorzScrollBar = True
            tern1.TabStop = False
            tern1.Dock = DockStyle.Fill
            tern1.TerCommand(744) 'ID_TERC_INTERPRETALL
            tern1.PageMode = True
            tern1.PrintViewMode = True
            tern1.WordWrap = True
            tern1.TerSetFlags2(True, 1073741824)
            tern1.Command = 710
            tern1.Command = 688
            tern1.Command = 649
            'PcAnywhere has problems with enabling the next line
            tern1.TerSetLinkDblClick(True)
            tern1.TerSetHtnLicenseKey("YOUR-LICENSE-KEY")
            ' The default 11-point size is applied before the margins, and the other two
            ' initializers use the same order.
            tern1.SetTerPointSize(11, True)
            SetMarginsOfAllSections(tern1)
            tern1.TerSetCustomMessage(123, "BRADANOR Business Systems")
            ' The message text is built with vbCrLf line breaks and then registered under id 32
            ' with TerSetCustomMessage.
            Dim msg As String = "The headings (Description, Purpose, Scope, Procedure) are not editable but the body text is." & vbCrLf & vbCrLf
            msg &= "To edit the body text highlight the body text ONLY not the headings." & vbCrLf
            msg &= "To edit the headings please go to Tools/Terminology."
            tern1.TerSetCustomMessage(32, msg)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitTern1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the second pane with the same base settings as InitTern1 but without custom
    ''' messages. It also adds the control to TabPage5, so _mainForm must already be set or the Add
    ''' throws and the catch reports it.
    ''' </summary>
    Sub InitTern2(ByVal tern2 As SubSystems.TE.Tern)
        Try

            'note: Most of these commands should be set almost immediately after moving
            'to workspace register handler by calling Wedit3_MoveTern
            tern2.TerSetZoom(100)
            tern2.TerSetFlags2(True, 512)
            If IsDemoVersion Then tern2.TerSetFlags(True, 2097152)
            tern2.ShowStatusBar = True
            tern2.VertScrollBar = True
            tern2.HorzScrollBar = True
            tern2.TabStop = False
            tern2.Dock = DockStyle.Fill
            tern2.TerCommand(744) 'TE.Commands.CMD_INTERPRETALL
            tern2.TerSetFlags2(True, 1073741824)
            tern2.PageMode = True
            tern2.PrintViewMode = True
            tern2.WordWrap = True
            tern2.SetTerPointSize(11, True)
            SetMarginsOfAllSections(tern2)
            tern2.Command = 710
            tern2.Command = 688
            tern2.Command = 649
            'PcAnywhere has problems with enabling the next line
            tern2.TerSetLinkDblClick(True)
            _mainForm.TabPage5.Controls.Add(tern2)
            tern2.Dock = DockStyle.Fill
            ' ReadOnlyMode together with the LightGoldenrodYellow background marks this pane as
            ' view-only, unlike the editable first pane.
            tern2.ReadOnlyMode = True
            tern2.BackColor = Color.LightGoldenrodYellow

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitTern2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Third pane setup: zoom 80 instead of 100 and no status bar. Unlike the other two it does not
    ''' send TerCommand(744), and it turns on link double-click before page mode rather than after.
    ''' </summary>
    Sub InitTern3(ByVal tern1 As SubSystems.TE.Tern)
        Try
            'note: Most of these commands should be set almost immediately after moving
            'to workspace register handler by calling Wedit3_MoveTern
            tern1.TerSetZoom(80)
            tern1.TerSetFlags2(True, 512)
            If IsDemoVersion Then tern1.TerSetFlags(True, 2097152)
            tern1.ShowStatusBar = False
            tern1.VertScrollBar = True
            tern1.HorzScrollBar = True
            tern1.TabStop = False
            tern1.Dock = DockStyle.Fill
            tern1.TerSetFlags2(True, 1073741824)
            tern1.Command = 710
            tern1.Command = 688
            tern1.Command = 649
            tern1.TerSetLinkDblClick(True)
            tern1.PageMode = True
            tern1.PrintViewMode = True
            tern1.WordWrap = True
            tern1.SetTerPointSize(11, True)
            SetMarginsOfAllSections(tern1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitTern3", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the font, size and zoom lists on the toolbar. The font list comes from
    ''' FontFamily.Families, so its contents depend on the fonts installed on the machine. Each list
    ''' is cleared first, so calling this again does not duplicate entries.
    ''' </summary>
    Sub InitTernToolBar()
        'see frmTern

        Dim families() As FontFamily = FontFamily.Families
        Dim i As Integer

        'Populate the font combobox on the toolbar
        With _mainForm.FontToolStripComboBox
            .Items.Clear()
            For i = 0 To families.Length - 1
                .Items.Add(families(i).Name)
            Next
        End With

        'Populate the size combobox on the toolbar
        Dim j As Integer
        With _mainForm.SizeToolStripComboBox
            .Items.Clear()
            ' The three loops build 8 to 12, then 14 to 28 in steps of 2, then 36, 48 and 72. That
            ' gives 16 ascending Integer items, from 8, 9, 10, 11, 12, 14 and so on up to 72.
            ' SelectedIndex 0 then picks 8.
            For j = 8 To 12
                .Items.Add(j)
            Next
            For j = 14 To 28 Step 2
                .Items.Add(j)
            Next
            .Items.Add(36)
            .Items.Add(48)
            .Items.Add(72)
            .SelectedIndex = 0
        End With

        'Populate the zoom combobox
        With _mainForm.ZoomToolStripComboBox
            .Items.Clear()
            ' The zoom entries are strings that include the percent sign, listed from largest to
            ' smallest. No item is selected here, unlike the size list.
            .Items.Add("200%")
            .Items.Add("150%")
            .Items.Add("100%")
            .Items.Add("75%")
            .Items.Add("50%")
            .Items.Add("25%")
            .Items.Add("10%")
        End With


    End Sub
    ''' <summary>
    ''' Lists every style of Tern1 in ordinal order, using TerGetParam(4) as the style count.
    ''' TerGetStyleInfo writes the name into strStyleName, and dummy2 takes the second output, which
    ''' is ignored. A count of zero leaves the combo empty.
    ''' </summary>
    Sub PopulateStyleComboBox()
        Dim i As Integer
        Dim dummy2 As Integer
        Dim strStyleName As String = String.Empty
        With _mainForm.StyleToolStripComboBox
            .Items.Clear()
            Dim num As Integer = _mainForm.Tern1.TerGetParam(4)
            For i = 0 To num - 1
                'Note TeGetStyleInfo is an ordinal offset into the list of styles so if you delete styles then TEXTWRITER raises a dialogue asking how the the structure has changed
                _mainForm.Tern1.TerGetStyleInfo(i, strStyleName, dummy2)
                .Items.Add(strStyleName)
            Next

        End With
    End Sub

    ''' <summary>
    ''' Swaps the two points in place through ByRef, moving X and Y together so each pair stays
    ''' intact. For example, (10, 20, 5, 7) becomes (5, 7, 10, 20).
    ''' </summary>
    Sub SwapCoordinates(ByRef pBeginX As Integer, ByRef pBeginY As Integer, ByRef pEndX As Integer, ByRef pEndY As Integer)
        Dim tempx As Integer = pBeginX
        pBeginX = pEndX
        pEndX = tempx

        Dim tempy As Integer = pBeginY
        pBeginY = pEndY
        pEndY = tempy
    End Sub

    ''' <summary>
    ''' Looks up the name of the style at this ordinal in Tern1, then selects the combo item whose
    ''' text matches it, ignoring case.
    ''' </summary>
    Sub UpdateStyleComboBox(ByVal StyleId As Integer)
        ' StyleId is an ordinal offset into all the existing styles 0 is the first on the style list 9 is Normal.
        Dim i As Integer
        Dim StyleName As String
        Dim dummy2 As Integer

        StyleName = String.Empty
        _mainForm.Tern1.TerGetStyleInfo(StyleId, StyleName, dummy2)

        ' When nothing matches, the VB For loop leaves i equal to Items.Count. With 12 items and
        ' no match, i ends at 12 and the Else branch runs. An empty combo gives i = 0 = Count,
        ' which also lands in the Else branch.
        For i = 0 To _mainForm.StyleToolStripComboBox.Items.Count - 1
            'locates position of Style in Styles combobox
            If UCase(_mainForm.StyleToolStripComboBox.Items(i)) = UCase(StyleName) Then
                Exit For
            End If
        Next
        If i < _mainForm.StyleToolStripComboBox.Items.Count Then
            _mainForm.StyleToolStripComboBox.SelectedIndex = i
            ' SelectedItem is an Object and is stored into the String field by late-bound
            ' conversion.
            _curStyleItem = _mainForm.StyleToolStripComboBox.SelectedItem
        Else
            _mainForm.StyleToolStripComboBox.SelectedIndex = -1
            _curStyleItem = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Selects the toolbar font matching _typeFace, ignoring case. A name missing from the
    ''' installed-font list, such as a font the document uses but the machine lacks, clears the
    ''' selection instead.
    ''' </summary>
    Sub UpdateFontComboBox()
        Dim i As Integer
        'Set the Typeface combobox to the current typeface
        For i = 0 To _mainForm.FontToolStripComboBox.Items.Count - 1
            If UCase(_mainForm.FontToolStripComboBox.Items(i)) = UCase(_typeFace) Then
                Exit For
            End If
        Next
        ' This works because the For loop leaves i at Count when it finds no match.
        If i < _mainForm.FontToolStripComboBox.Items.Count Then  ' use seperate variable
            _mainForm.FontToolStripComboBox.SelectedIndex = i
        Else
            _mainForm.FontToolStripComboBox.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Compares each boxed Integer item with _fontSize under late binding. For 12 the loop stops at
    ''' index 4. For 13 nothing matches, i ends at 16, the selection is cleared, and the combo text
    ''' is set to "13" so the real size is still visible.
    ''' </summary>
    Sub UpdateSizeComboBox()
        Dim i As Integer
        ' find a matching font size in the font size ComboBox
        For i = 0 To _mainForm.SizeToolStripComboBox.Items.Count - 1
            If _mainForm.SizeToolStripComboBox.Items(i) = _fontSize Then
                Exit For
            End If
        Next
        If i < _mainForm.SizeToolStripComboBox.Items.Count Then
            _mainForm.SizeToolStripComboBox.SelectedIndex = i
        Else
            _mainForm.SizeToolStripComboBox.SelectedIndex = -1
            'Using Combobox instead of ComboBox above ensures that valid values can be selected from the dropdown list
            'but invalid values typed in the text of the Combobox. In the Combobox above only Valid values can be
            'entered. This ensures that when,invalid values are returned from TERN these valid values are displayed
            'in the size combobox
            _mainForm.SizeToolStripComboBox.Text = _fontSize
        End If
    End Sub
    ''' <summary>
    ''' Clears all three buttons and resets the dialog style to Regular, then applies exactly one
    ''' case for the whole bit sum. Strikeout has no toolbar button, so it only appears in
    ''' _fontStyleForFontDiag. For example, 10 (bold 2 plus strikeout 8) checks only Bold.
    ''' </summary>
    Sub UpdateFontStyleButtons()
        _mainForm.BoldToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.ItalicToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.UnderlineToolStripButton.CheckState = CheckState.Unchecked
        _fontStyleForFontDiag = Drawing.FontStyle.Regular

        ' Sums without a case, such as 0, or values carrying other bits, leave every button
        ' unchecked and the style Regular.
        Select Case _fontStyle
            Case 2
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold
            Case 6
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic
            Case 3
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline
            Case 10
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Strikeout
            Case 11
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline Or Drawing.FontStyle.Strikeout
            Case 7
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                ' 7 is 1 + 2 + 4, so underline, bold and italic are all checked.
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
            Case 14
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Strikeout
            Case 15
                _mainForm.BoldToolStripButton.CheckState = CheckState.Checked
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline Or Drawing.FontStyle.Strikeout
            Case 4
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Italic
            Case 5
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
            Case 12
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Italic Or Drawing.FontStyle.Strikeout
            Case 13
                _mainForm.ItalicToolStripButton.CheckState = CheckState.Checked
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline Or Drawing.FontStyle.Strikeout
            Case 1
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Underline
            Case 9
                _mainForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                _fontStyleForFontDiag = Drawing.FontStyle.Underline Or Drawing.FontStyle.Strikeout
            Case 8
                _fontStyleForFontDiag = Drawing.FontStyle.Strikeout
        End Select
    End Sub
    ''' <summary>
    ''' Clears all four alignment buttons, then maps the exact value in _flags. Each base value plus
    ''' 8 (1032, 9, 10, 2056) maps to the same button as the base value, and the 8 is dropped from
    ''' _paraAlignment. So 1032 checks Left and stores 1024.
    ''' </summary>
    Sub UpdateParaAlignmentButtons()
        _mainForm.LeftToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.CenterToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.RightToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.JustifyToolStripButton.CheckState = CheckState.Unchecked
        ' Any _flags value without a case keeps this 0, with every button unchecked.
        _paraAlignment = 0  ' assume flat ragged right
        Select Case _flags
            Case 1024 ' left/UL
                _mainForm.LeftToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 1024
            Case 1 ' centered/UL
                _mainForm.CenterToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 1
            Case 2 ' right/UL
                _mainForm.RightToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 2
            Case 2048 ' justified/UL
                _mainForm.JustifyToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 2048
            Case 1032 ' left/UCT
                _mainForm.LeftToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 1024
            Case 9 ' centered/UCT
                _mainForm.CenterToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 1
            Case 10 ' right/UCT
                _mainForm.RightToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 2
            Case 2056  ' justified/UCT
                _mainForm.JustifyToolStripButton.CheckState = CheckState.Checked
                _paraAlignment = 2048
        End Select
    End Sub

    ''' <summary>
    ''' Keeps three pairs of controls in step: the main menu items, the toolbar buttons and the
    ''' context menu items. A positive start or symbol marks the paragraph as a list, and IsBullet
    ''' then decides between bullets and numbering. When both values are zero or negative, all six
    ''' controls stay unchecked after the reset.
    ''' </summary>
    Sub UpdateNumBulletButtons(ByVal start As Integer, ByVal symbol As Integer, ByVal IsBullet As Boolean)
        _mainForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
        _mainForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
        _mainForm.NumberingToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.BulletsToolStripButton.CheckState = CheckState.Unchecked
        _mainForm.NumberingContextMenuItem.CheckState = CheckState.Unchecked
        _mainForm.BulletsContextMenuItem.CheckState = CheckState.Unchecked
        If start > 0 Or symbol > 0 Then
            If IsBullet = True Then
                _mainForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
                _mainForm.BulletsToolStripMenuItem.CheckState = CheckState.Checked
                _mainForm.NumberingToolStripButton.CheckState = CheckState.Unchecked
                _mainForm.BulletsToolStripButton.CheckState = CheckState.Checked
                _mainForm.NumberingContextMenuItem.CheckState = CheckState.Unchecked
                _mainForm.BulletsContextMenuItem.CheckState = CheckState.Checked

            Else
                _mainForm.NumberingToolStripMenuItem.CheckState = CheckState.Checked
                _mainForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
                _mainForm.NumberingToolStripButton.CheckState = CheckState.Checked
                _mainForm.BulletsToolStripButton.CheckState = CheckState.Unchecked
                _mainForm.NumberingContextMenuItem.CheckState = CheckState.Checked
                _mainForm.BulletsContextMenuItem.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub
    Sub SetMarginsOfAllSections(ByVal tern1 As SubSystems.TE.Tern)
        ' Both margins use the horizontal twips-per-pixel factor. At 96 DPI that factor is 15, so
        ' the 70-pixel default becomes 1050 twips on each side.
        tern1.TerSetMarginEx(-1, Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX * _leftMarginPixels, Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX * _rightMarginPixels, -1, -1, -1, -1, True)
    End Sub

    ''' <summary>
    ''' Creates a list named HandbookList and defines levels 0 to 8. Each level's template adds one
    ''' more ~n~ token joined by dots, so level 2 reads "~1~.~2~.~3~". Returns the value from
    ''' TerEditListOr. If anything throws, the message box shows and the Function falls through to
    ''' Integer's default of 0, which the listOrId &gt; 0 guards in EditHeadingStyle treat as having
    ''' no list.
    ''' </summary>
    Function EditListNumbering() As Integer
        Try
            ' OrNo is the list id returned here; every TerEditListLevel call below attaches its
            ' level to this same list.
            Dim OrNo As Integer = _mainForm.Tern1.TerEditList(True, 0, False, "HandbookList", True, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 0, 1, 0, 1, "~1~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 1, 1, 0, 1, "~1~.~2~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 2, 1, 0, 1, "~1~.~2~.~3~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 3, 1, 0, 1, "~1~.~2~.~3~.~4~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 4, 1, 0, 1, "~1~.~2~.~3~.~4~.~5~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 5, 1, 0, 1, "~1~.~2~.~3~.~4~.~5~.~6~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 6, 1, 0, 1, "~1~.~2~.~3~.~4~.~5~.~6~.~7~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 7, 1, 0, 1, "~1~.~2~.~3~.~4~.~5~.~6~.~7~.~8~", 0, 0)
            _mainForm.Tern1.TerEditListLevel(True, OrNo, 8, 1, 0, 1, "~1~.~2~.~3~.~4~.~5~.~6~.~7~.~8~.~9~", 0, 0)
            Return _mainForm.Tern1.TerEditListOr(True, 0, False, OrNo, False, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditListNumbering", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function
    ''' <summary>
    ''' Defines HandbookStyle and heading 1 to 9 on the given editor. All use Arial with character
    ''' style 2 (bold in this code's bit scheme) and paragraph flag 1024, which
    ''' UpdateParaAlignmentButtons maps to Left. Sizes are 20, 16, 14 and 12 points, then 11 from
    ''' heading 4 on. Heading n is linked to list level n - 1. One Try wraps every style, so a
    ''' failure stops the remaining headings from being defined.
    ''' </summary>
    Sub EditHeadingStyle(ByVal listOrId As Integer, ByRef toc As SubSystems.TE.Tern)

        Dim sty As Integer
        Try
            Dim idCol As Collection = New Collection

            ' Each style is bracketed by two TerEditStyle calls: the True call returns the id, and
            ' the font and paragraph calls between it and the closing False call build that style.
            sty = toc.TerEditStyle(True, "HandbookStyle", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(20, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            toc.TerEditStyle(False, "HandbookStyle", True, 2, True)
            ' HandbookStyle is never linked to the list, so it carries no outline number.
            idCol.Add(sty, "HandbookStyle")

            sty = toc.TerEditStyle(True, "heading 1", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(16, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            ' The list link is only made for a positive id, so a 0 from a failed EditListNumbering
            ' leaves this heading unnumbered.
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 0, True)
            End If
            toc.TerEditStyle(False, "heading 1", True, 2, True)
            idCol.Add(sty, "heading1")

            sty = toc.TerEditStyle(True, "heading 2", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(14, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 1, True)
            End If
            toc.TerEditStyle(False, "heading 2", True, 2, True)
            idCol.Add(sty, "heading2")

            sty = toc.TerEditStyle(True, "heading 3", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(12, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 2, True)
            End If
            toc.TerEditStyle(False, "heading 3", True, 2, True)
            idCol.Add(sty, "heading3")

            sty = toc.TerEditStyle(True, "heading 4", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 3, True)
            End If
            toc.TerEditStyle(False, "heading 4", True, 2, True)
            idCol.Add(sty, "heading4")

            sty = toc.TerEditStyle(True, "heading 5", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 4, True)
            End If
            toc.TerEditStyle(False, "heading 5", True, 2, True)
            idCol.Add(sty, "heading5")

            sty = toc.TerEditStyle(True, "heading 6", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 5, True)
            End If
            toc.TerEditStyle(False, "heading 6", True, 2, True)
            idCol.Add(sty, "heading6")

            sty = toc.TerEditStyle(True, "heading 7", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 6, True)
            End If
            toc.TerEditStyle(False, "heading 7", True, 2, True)
            idCol.Add(sty, "heading7")

            sty = toc.TerEditStyle(True, "heading 8", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 7, True)
            End If
            toc.TerEditStyle(False, "heading 8", True, 2, True)
            idCol.Add(sty, "heading8")

            sty = toc.TerEditStyle(True, "heading 9", True, 2, True)
            toc.SetTerFont("Arial", True)
            toc.SetTerPointSize(11, True)
            toc.SetTerCharStyle(2, True, True)
            toc.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                toc.TerSetParaList(False, -1, listOrId, 8, True)
            End If
            toc.TerEditStyle(False, "heading 9", True, 2, True)
            idCol.Add(sty, "heading9")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditHeadingStyle-2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Same definitions as the overload above but on Tern1, recording each returned id in
    ''' _headingIdCol.
    ''' </summary>
    Sub EditHeadingStyle(ByVal listOrId As Integer)

        Dim sty As Integer
        Try
            ' A new collection on every call means rerunning this never hits a duplicate key. A
            ' duplicate key within one run would make Collection.Add throw, and the catch would
            ' report it.
            _headingIdCol = New Collection

            sty = _mainForm.Tern1.TerEditStyle(True, "HandbookStyle", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(20, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            _mainForm.Tern1.TerEditStyle(False, "HandbookStyle", True, 2, True)
            _headingIdCol.Add(sty, "HandbookStyle")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 1", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(16, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                ' Heading 1 gets list level 0; each later heading uses the next level, up to 8 for
                ' heading 9.
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 0, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 1", True, 2, True)
            _headingIdCol.Add(sty, "heading1")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 2", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(14, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 1, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 2", True, 2, True)
            _headingIdCol.Add(sty, "heading2")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 3", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(12, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 2, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 3", True, 2, True)
            _headingIdCol.Add(sty, "heading3")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 4", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 3, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 4", True, 2, True)
            _headingIdCol.Add(sty, "heading4")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 5", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 4, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 5", True, 2, True)
            _headingIdCol.Add(sty, "heading5")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 6", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 5, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 6", True, 2, True)
            _headingIdCol.Add(sty, "heading6")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 7", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 6, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 7", True, 2, True)
            _headingIdCol.Add(sty, "heading7")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 8", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 7, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 8", True, 2, True)
            _headingIdCol.Add(sty, "heading8")

            sty = _mainForm.Tern1.TerEditStyle(True, "heading 9", True, 2, True)
            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.Tern1.SetTerCharStyle(2, True, True)
            _mainForm.Tern1.SetTerParaFmt(1024, True, True)
            If listOrId > 0 Then
                _mainForm.Tern1.TerSetParaList(False, -1, listOrId, 8, True)
            End If
            _mainForm.Tern1.TerEditStyle(False, "heading 9", True, 2, True)
            _headingIdCol.Add(sty, "heading9")


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditHeadingStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Builds FieldStyle on the given editor from the FontSet row for styleId, read from "Policy"
    ''' and "Fields". There is no Try here, so any exception reaches the caller. An empty or DBNull
    ''' FontName or FontColor skips that setting and leaves the editor's current value, while
    ''' FontSize is always applied.
    ''' </summary>
    Sub EditFieldStyle(ByVal styleId As Integer, ByRef toc As SubSystems.TE.Tern)
        ' get the inital values for the field style from fontset_table
        Dim dr As DataRow = FontSet.GetFontSetDataRow(styleId, "Policy", "Fields")

        _fieldStyleId = toc.TerEditStyle(True, "FieldStyle", True, 2, True)
        If Not IsDBNull(dr("FontName")) AndAlso Not String.IsNullOrEmpty(dr("FontName")) Then
            toc.SetTerFont(dr("FontName"), True)
        End If
        toc.SetTerPointSize(dr("FontSize"), True)
        If Not IsDBNull(dr("FontColor")) AndAlso Not String.IsNullOrEmpty(dr("FontColor")) Then
            ' FontColor is read as a color name and converted with Color.FromName, so a value such
            ' as "Blue" becomes that named color.
            toc.SetTerColor(System.Drawing.Color.FromName(dr("FontColor").ToString), True)
        End If
        Dim style As Integer
        ' The bits add up the same way UpdateFontStyleButtons reads them: bold and underline give
        ' 3, and bold and italic give 6.
        If dr("Bold") Then style += 2 'TCintBOLD = 2
        If dr("Italic") Then style += 4 'TCintITALIC = 4
        If dr("Underline") Then style += 1 'TCintUNDERLINE = 1  '"Underline"
        toc.SetTerCharStyle(style, True, True)
        toc.TerEditStyle(False, "FieldStyle", True, 2, True)
    End Sub

    ''' <summary>
    ''' Same as the overload above but on Tern1; both overloads write the shared _fieldStyleId.
    ''' </summary>
    Sub EditFieldStyle(ByVal styleId As Integer)
        ' get the inital values for the field style from fontset_table
        Dim dr As DataRow = FontSet.GetFontSetDataRow(styleId, "Policy", "Fields")

        _fieldStyleId = _mainForm.Tern1.TerEditStyle(True, "FieldStyle", True, 2, True)
        If Not IsDBNull(dr("FontName")) AndAlso Not String.IsNullOrEmpty(dr("FontName")) Then
            _mainForm.Tern1.SetTerFont(dr("FontName"), True)
        End If
        _mainForm.Tern1.SetTerPointSize(dr("FontSize"), True)
        If Not IsDBNull(dr("FontColor")) AndAlso Not String.IsNullOrEmpty(dr("FontColor")) Then
            _mainForm.Tern1.SetTerColor(System.Drawing.Color.FromName(dr("FontColor").ToString), True)
        End If
        Dim style As Integer
        If dr("Bold") Then style += 2 'TCintBOLD = 2
        If dr("Italic") Then style += 4 'TCintITALIC = 4
        If dr("Underline") Then style += 1 'TCintUNDERLINE = 1  '"Underline"
        _mainForm.Tern1.SetTerCharStyle(style, True, True)
        _mainForm.Tern1.TerEditStyle(False, "FieldStyle", True, 2, True)
    End Sub

    ''' <summary>
    ''' Reads the effective font name and size at the current position, then makes them the Normal
    ''' style. The style bits returned in sty are not used, so Normal gets no bold or italic from
    ''' here.
    ''' </summary>
    Sub EditNormalStyle(ByRef toc As SubSystems.TE.Tern)
        Dim sty, pnt As Integer
        Dim fn As String
        ' The font is read before the style edit opens, and the values come back through the ByRef
        ' arguments fn, pnt and sty.
        toc.GetFontInfo(toc.TerGetEffectiveFont, fn, pnt, sty)
        _normalStyleId = toc.TerEditStyle(True, "Normal", True, 2, True)
        toc.SetTerFont(fn, True)
        toc.SetTerPointSize(pnt, True)
        toc.TerEditStyle(False, "Normal", True, 2, True)
    End Sub


    ''' <summary>
    ''' Same as the overload above but on Tern1; both overloads set the shared _normalStyleId.
    ''' </summary>
    Sub EditNormalStyle()
        Dim sty, pnt As Integer
        Dim fn As String

        _mainForm.Tern1.GetFontInfo(_mainForm.Tern1.TerGetEffectiveFont, fn, pnt, sty)
        _normalStyleId = _mainForm.Tern1.TerEditStyle(True, "Normal", True, 2, True)
        _mainForm.Tern1.SetTerFont(fn, True)
        _mainForm.Tern1.SetTerPointSize(pnt, True)
        _mainForm.Tern1.TerEditStyle(False, "Normal", True, 2, True)
    End Sub
    ''' <summary>
    ''' Builds ProtectedFieldStyle from the same "Policy"/"Fields" row that the field style uses.
    ''' A DBNull FontName skips SetTerFont and leaves the editor's current font.
    ''' </summary>
    Sub EditProtectedFieldStyle(ByVal styleId As Integer, ByVal tern1 As SubSystems.TE.Tern)
        ' get the initial values for the protected field style from fontset_table
        Dim dr As DataRow = FontSet.GetFontSetDataRow(styleId, "Policy", "Fields")

        _protectedFieldStyleId = tern1.TerEditStyle(True, "ProtectedFieldStyle", True, 2, True)
        If Not IsDBNull(dr("FontName")) Then
            tern1.SetTerFont(dr("FontName"), True)
        End If
        tern1.SetTerPointSize(dr("FontSize"), True)
        If Not IsDBNull(dr("FontColor")) AndAlso Not String.IsNullOrEmpty(dr("FontColor")) Then
            tern1.SetTerColor(System.Drawing.Color.FromName(dr("FontColor").ToString), True)
        End If
        ' Bits 512, 2, 4 and 1 are first switched off, so the new style does not inherit
        ' protection, bold, italic or underline from the current position.
        tern1.SetTerCharStyle(512, False, True)
        tern1.SetTerCharStyle(2, False, True)
        tern1.SetTerCharStyle(4, False, True)
        tern1.SetTerCharStyle(1, False, True)

        ' 512 is always part of the sum, so bold and underline give 515, and bold and italic give
        ' 518.
        Dim style As Integer = 512
        If dr("Bold") Then style += 2
        If dr("Italic") Then style += 4
        If dr("Underline") Then style += 1
        tern1.SetTerCharStyle(style, True, True)
        tern1.TerEditStyle(False, "ProtectedFieldStyle", True, 2, True)
    End Sub
    ''' <summary>
    ''' Restyles an existing style to Arial 11 and changes nothing else. A name that StyleExists
    ''' cannot find is ignored, so no new style is created.
    ''' </summary>
    Sub EditTocNStyle(ByVal StyleName As String)
        If Not StyleExists(StyleName) Then Return
        _mainForm.Tern1.TerEditStyle(True, StyleName, False, 2, True)
        _mainForm.Tern1.SetTerFont("Arial", True)
        _mainForm.Tern1.SetTerPointSize(11, True)
        _mainForm.Tern1.TerEditStyle(False, StyleName, False, 2, True)
    End Sub

    ''' <summary>
    ''' Case-insensitive linear scan over the same TerGetParam(4) count that PopulateStyleComboBox
    ''' uses. It returns True at the first match and False for an empty list or when nothing
    ''' matches.
    ''' </summary>
    Private Function StyleExists(ByVal StyName As String) As Boolean
        Dim strStyleName As String = String.Empty

        Dim num As Integer = _mainForm.Tern1.TerGetParam(4)
        For i As Integer = 0 To num - 1
            'Note TeGetStyleInfo is an ordinal offset into the list of styles so if you delete styles then TEXTWRITER raises a dialogue asking how the the structure has changed
            Dim dummy2 As Integer
            _mainForm.Tern1.TerGetStyleInfo(i, strStyleName, dummy2)
            If StyName.ToUpper = strStyleName.ToUpper Then Return True
        Next

        Return False
    End Function
End Class
