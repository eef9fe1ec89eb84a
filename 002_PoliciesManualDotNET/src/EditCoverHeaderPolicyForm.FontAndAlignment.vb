Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices

Partial Public Class EditCoverHeaderPolicyForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "PopulateComboBoxes"

    ''' <summary>
    ''' Rebuilds the Policy textarea combo from the FontSet rows of the selected page style. It also
    ''' stores, in the combo's Tag, a Collection that maps each combo index (as a string key) to the
    ''' textarea name used for lookups. Every Policy handler in this form reads that Tag, so it must
    ''' stay in step with the combo's items.
    ''' </summary>
    Private Sub PopulateTitleFldsPolicyComboBox()

        ' ******************************************************************
        ' Purpose: To development an iCollection of textareas on Policy page
        '          and bind it to the Tag property of the Textareas on Policy
        '          combo box.
        '  Inputs: Nothing.
        ' Returns: Nothing.
        ' ******************************************************************

        Try

            With Me.titleFldsPolicyComboBox

                ' Clearing first restarts the combo indexes at 0, so the keys "0", "1", "2" built
                ' below line up with the new items. A fresh Collection is built on each call, so
                ' keys never collide with those of an earlier style.
                .Items.Clear()

                ' Keyed by combo index and valued by textarea name. For example, rows flagged
                ' PolicyTitle then BodyText give the items "Policy Title" (0) and "Body Text" (1),
                ' and the collection maps "0" to "PolicyTitle" and "1" to "BodyText".
                Dim policyIcol As New Collection()

                ' Get the rows in the FontSet table that contain
                ' all the textareas for the Policy page
                Dim rows() As DataRow = _
                    _fontset.GetFontSetDataRows2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), "Policy")

                ' Add a new item (Textareas etc) to combo box
                ' Bind "PolicyTitle" to that item in the combo box so we
                ' can find out which Textarea we need to work on later.
                ' Do the same for "Field" and "Body Text"
                For iRow As Integer = 0 To (rows.GetLength(0) - 1)

                    ' The flags are tested in order and only the first true one counts, so a row
                    ' with both PolicyTitle and Fields set yields only a Policy Title entry. A row
                    ' with none of them set adds nothing. A DBNull flag makes the Boolean
                    ' conversion throw, which ends the loop in the Catch.
                    If CType(rows(iRow)("PolicyTitle"), Boolean) = True Then

                        ' Items.Add runs first and returns the new item's index. With Option
                        ' Strict Off that Integer becomes the string key of the collection entry,
                        ' so the display text and the lookup name share one index.
                        policyIcol.Add("PolicyTitle", _
                            .Items.Add("Policy Title"))

                    ElseIf CType(rows(iRow)("Fields"), Boolean) = True Then

                        policyIcol.Add("Fields", _
                            .Items.Add("Fields"))

                    ElseIf CType(rows(iRow)("BodyText"), Boolean) = True Then

                        policyIcol.Add("BodyText", _
                            .Items.Add("Body Text"))

                    End If

                Next

                ' Tag must be assigned before SelectedIndex, because changing the selection raises
                ' SelectedIndexChanged, and that handler reads Tag to find the textarea name.
                .Tag = policyIcol          'Binding to the ComboBox (Lists all the Textareas)
                ' Selecting item 0 triggers the font label and alignment refresh for the first
                ' textarea. If no row set any flag, the combo is empty, this assignment throws,
                ' and the Catch shows the message instead.
                .SelectedIndex = 0         'Provides initial values in Combo Box

            End With

        Catch ex As Exception
            ' Errors are reported and swallowed here, so a caller such as the page style handler
            ' carries on with its remaining refreshes.
            MessageBox.Show(ex.Message, "Error in PopulateTitleFldsPolicyComboBox", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

#Region "Page Style and Textarea ComboBox"

    ' ******************************************************************
    ' When you change the page style on the cover, header or
    ' policy tab, this code gets called, which updates the combo boxes
    ' etc with the new page styles.
    ' ******************************************************************

    Private Sub pageStyleComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pageStyleComboBox.SelectedIndexChanged

        ' Refreshes every tab for the newly chosen style. Each of the three populate calls ends by
        ' setting SelectedIndex, which fires the textarea handlers and so also refreshes the font
        ' labels and alignment buttons. Logos follow for all three pages, while background colour
        ' is refreshed only for Cover and Header, the two pages with a background picture box.
        PopulateParaCoverComboBox()
        PopulateParaHeaderComboBox()
        PopulateTitleFldsPolicyComboBox()
        Me.UpdateLogoDetails("Cover")
        Me.UpdateLogoDetails("Header")
        Me.UpdateLogoDetails("Policy")
        Me.UpdateBackgroundColor("Cover")
        Me.UpdateBackgroundColor("Header")

    End Sub

    ' ******************************************************************
    ' When you change the textarea (paragraph etc) on the cover
    ' header or policy, this code gets called, which updates
    ' the font used and the alignment toolstrip in the UpdateFontLabel.
    ' ******************************************************************

    Private Sub paraCoverComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles paraCoverComboBox.SelectedIndexChanged
        ' The Tag collection is keyed by the combo index as a string, so SelectedIndex.ToString
        ' maps the visible entry back to the textarea name; for example, index 1 becomes key "1".
        ' A SelectedIndex of -1 has no key, and the lookup would throw.
        Dim icol As Microsoft.VisualBasic.Collection = paraCoverComboBox.Tag
        Me.UpdateFontLabel(Me.fontCoverLabel, "Cover", icol.Item(paraCoverComboBox.SelectedIndex.ToString))
        Me.UpdateAlignmentToolStrip("Cover", icol.Item(paraCoverComboBox.SelectedIndex.ToString))
    End Sub

    ''' <summary>
    ''' Same lookup as the Cover handler, but against the header combo's collection and label. The
    ''' page string passed on must match the page names used in the FontSet data.
    ''' </summary>
    Private Sub paraHeaderComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles paraHeaderComboBox.SelectedIndexChanged
        Dim icol As Microsoft.VisualBasic.Collection = paraHeaderComboBox.Tag
        Me.UpdateFontLabel(Me.fontHeaderLabel, "Header", icol.Item(paraHeaderComboBox.SelectedIndex.ToString))
        Me.UpdateAlignmentToolStrip("Header", icol.Item(paraHeaderComboBox.SelectedIndex.ToString))
    End Sub

    ''' <summary>
    ''' Policy counterpart. For the "Fields" textarea, the alignment refresh disables the alignment
    ''' group instead of showing a setting.
    ''' </summary>
    Private Sub titleFldsPolicyComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles titleFldsPolicyComboBox.SelectedIndexChanged
        Dim icol As Microsoft.VisualBasic.Collection = titleFldsPolicyComboBox.Tag
        Me.UpdateFontLabel(Me.fontPolicyLabel, "Policy", icol.Item(titleFldsPolicyComboBox.SelectedIndex.ToString))
        Me.UpdateAlignmentToolStrip("Policy", icol.Item(titleFldsPolicyComboBox.SelectedIndex.ToString))
    End Sub

#End Region

#Region "Set fontLabel, toolstrip, logo name and background image"

    ''' <summary>
    ''' Reads the FontSet row for the current page style, page and textarea, then sets the sample
    ''' label's text, font and colour from it. It is called both when a textarea is selected and
    ''' after the font dialog writes a new font, so the label shows the row as it is currently held
    ''' in memory.
    ''' </summary>
    Private Sub UpdateFontLabel(ByVal fontLabel As Label, ByVal page As String, ByVal textArea As String)

        ' ******************************************************************
        ' Purpose: To update the font label to contain the font details
        '          stored in the database.
        '
        '          fontLabel = The font label, fontCoverLabel, fontHeaderLabel
        '          or fontPolicyLabel object
        '          page = The page of the fontLabel, "Cover", "Header" or "Policy"
        '          textArea = The name of the text area from the textarea combo box
        '
        '          This code gets called on SelectedIndexChanged of combo boxes
        '          so we can see when the user changes the page style.
        '
        ' ******************************************************************

        Try

            ' Declared without a value, so it starts at FontStyle.Regular (0), and the flags below
            ' are ORed into it.
            Dim fontStyle As FontStyle

            'Get the datarow that contains the fontset for the PageStyleName and the textarea (Heading, Entity etc)
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            page, textArea)

            ' Page names are compared case-insensitively here, but textArea is matched exactly in
            ' each Select Case. A textarea name that is not listed leaves the label's previous
            ' text in place, while the font and colour below still change.
            If String.Compare(page, "Policy", True) = 0 Then

                Select Case textArea

                    Case "PolicyTitle"

                        fontLabel.Text = _policyTitle

                    Case "Fields"

                        fontLabel.Text = _field

                    Case "BodyText"

                        fontLabel.Text = _bodyText

                End Select

            ElseIf String.Compare(page, "Header", True) = 0 Then

                Select Case textArea

                    Case "EntityName"

                        fontLabel.Text = _entityName

                    Case "NodeText"

                        fontLabel.Text = _nodeTextInHeader

                    Case "PreparedBy"

                        fontLabel.Text = "Prepared by:"

                End Select

            ElseIf String.Compare(page, "Cover", True) = 0 Then

                Select Case textArea

                    Case "EntityName"

                        fontLabel.Text = _entityName

                    Case "NodeText"

                        fontLabel.Text = _nodeTextInCover

                    Case "PreparedBy"

                        fontLabel.Text = "Prepared by:"

                End Select

            End If

            ' Each true column adds its flag bit. For example, Bold (1) and Underline (4) together
            ' give 5, which is bold underlined; all three false leaves Regular.
            If CType(row("Bold"), Boolean) Then
                fontStyle = fontStyle Or System.Drawing.FontStyle.Bold
            End If

            If CType(row("Italic"), Boolean) Then
                fontStyle = fontStyle Or System.Drawing.FontStyle.Italic
            End If

            If CType(row("Underline"), Boolean) Then
                fontStyle = fontStyle Or System.Drawing.FontStyle.Underline
            End If

            ' FontSize is parsed as a whole number, so the stored text must be an integer string.
            ' A value that is not throws FormatException, which the Catch reports, and the label
            ' keeps its previous font.
            Dim font As New Font(row("FontName").ToString, _
                                 Integer.Parse(row("FontSize").ToString), _
                                 fontStyle)
            fontLabel.Font = font

            ' A missing (DBNull) or empty colour falls back to black. Otherwise the stored text is
            ' treated as a colour name, the same form the font dialog handler writes from
            ' Color.Name.
            If (IsDBNull(row("FontColor")) = False) Then

                If String.IsNullOrEmpty(CType(row("FontColor"), String)) = False Then
                    fontLabel.ForeColor = System.Drawing.Color.FromName(row("FontColor").ToString)
                Else
                    fontLabel.ForeColor = System.Drawing.Color.FromName("Black")
                End If

            Else

                fontLabel.ForeColor = System.Drawing.Color.FromName("Black")

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateFontLabel", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the stored alignment of one textarea by checking exactly one of the page's four
    ''' toolstrip buttons, or none for Policy Fields. The alignment click handlers update the same
    ''' four buttons, so both sides must use the same Align strings: "Left", "Center", "Right" and
    ''' "Justify".
    ''' </summary>
    Private Sub UpdateAlignmentToolStrip(ByVal page As String, ByVal textArea As String)

        ' ******************************************************************
        ' Purpose: To update the alignment toolstrip buttons to the
        '          alignment stored in the database.
        '
        '          page = The page of the toolstrip, "Cover", "Header" or "Policy"
        '          textArea = The name of the text area from the textarea combo box
        '
        '          This code gets called on SelectedIndexChanged of combo boxes
        '          so we can see when the user changes the page style.
        '
        ' ******************************************************************

        Try

            ' Initialize toolstripbuttons
            Dim toolstripLeft As ToolStripButton = Nothing
            Dim toolstripCenter As ToolStripButton = Nothing
            Dim toolstripRight As ToolStripButton = Nothing
            Dim toolstripJustify As ToolStripButton = Nothing

            'Get the datarow that contains the fontset for the PageStyleName and the textarea (Heading, Entity etc)
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            page, textArea)

            ' Select case page and set toolbar aligment buttons to left, center, right or justify
            ' because the aligment will not change, it depends on the page we are working on.
            Select Case page

                ' The page is matched case-sensitively here. Any value other than the three names
                ' leaves the buttons Nothing, and the first CheckState assignment below throws
                ' into the Catch.
                Case "Cover"
                    toolstripLeft = Me.coverLeftToolStripButton
                    toolstripCenter = Me.coverCenterToolStripButton
                    toolstripRight = Me.coverRightToolStripButton
                    toolstripJustify = Me.coverJustifyToolStripButton

                Case "Header"
                    toolstripLeft = Me.headerLeftToolStripButton
                    toolstripCenter = Me.headerCenterToolStripButton
                    toolstripRight = Me.headerRightToolStripButton
                    toolstripJustify = Me.headerJustifyToolStripButton

                Case "Policy"
                    toolstripLeft = Me.policyLeftToolStripButton
                    toolstripCenter = Me.policyCenterToolStripButton
                    toolstripRight = Me.policyRightToolStripButton
                    toolstripJustify = Me.policyJustifyToolStripButton

            End Select

            ' All four buttons are cleared first, so at most one ends up checked, whichever branch
            ' runs below.
            toolstripLeft.CheckState = CheckState.Unchecked
            toolstripCenter.CheckState = CheckState.Unchecked
            toolstripRight.CheckState = CheckState.Unchecked
            toolstripJustify.CheckState = CheckState.Unchecked

            ' enables checkbox section
            Me.GroupBox14.Enabled = True

            ' Policy/fields Is part of numbered list so alignment is not relevant, disable alignment checkbox section
            If String.Compare(page, "Policy", True) = 0 And String.Compare(textArea, "Fields", True) = 0 Then

                ' A single GroupBox14 serves every page and is re-enabled on each call, so only
                ' the Policy Fields case leaves it disabled. The four buttons stay unchecked when
                ' this exit is taken.
                Me.GroupBox14.Enabled = False

                ' Exit sub because Policy/Fields has automatic numbering or bullet points and separators specified
                Exit Sub

            End If

            ' if null, required because an xml file from MP 2.x may not specify alignment
            If (IsDBNull(row("Align")) = False) Then

                If String.IsNullOrEmpty(row("Align").ToString) = False Then

                    ' Select Case compares strings exactly, because no Option Compare is set. So
                    ' "left" or any unlisted value checks no button at all, unlike a missing or
                    ' empty value, which defaults to Justify.
                    Select Case row("Align").ToString

                        Case "Left"

                            toolstripLeft.CheckState = CheckState.Checked

                        Case "Center"

                            toolstripCenter.CheckState = CheckState.Checked

                        Case "Right"

                            toolstripRight.CheckState = CheckState.Checked

                        Case "Justify"

                            toolstripJustify.CheckState = CheckState.Checked

                    End Select

                Else

                    ' Empty text is treated like a missing value, and Justify is shown as the
                    ' default.
                    toolstripJustify.CheckState = CheckState.Checked

                End If

                ' Else specifies default justify setting
            Else

                toolstripJustify.CheckState = CheckState.Checked

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateAlignmentToolStrip", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the Logo row for the current style and page and sets the page's include checkbox, logo
    ''' button and file name box from it. The button is enabled exactly when the checkbox is
    ''' checked, matching the stored Show flag. When there is no row, all three controls are reset.
    ''' </summary>
    Private Sub UpdateLogoDetails(ByVal page As String)

        ' ******************************************************************
        ' Purpose: To update the logo file name and the checkbox/button
        '          states.
        ' Returns: Nothing.
        ' ******************************************************************

        Try

            Dim checkBoxLogo As CheckBox = Nothing
            Dim textboxLogoName As TextBox = Nothing
            Dim buttonLogo As Button = Nothing

            ' The page is matched case-sensitively. An unlisted page leaves the controls Nothing,
            ' so the assignments below throw into the Catch.
            Select Case page

                Case "Cover"
                    checkBoxLogo = Me.coverIncludeLogoCheckBox
                    textboxLogoName = Me.coverLogoFileNameTextBox
                    buttonLogo = Me.logoCoverButton

                Case "Header"
                    checkBoxLogo = Me.headerIncludeLogoCheckBox
                    textboxLogoName = Me.headerLogoFileNameTextBox
                    buttonLogo = Me.logoHeaderButton

                Case "Policy"
                    checkBoxLogo = Me.PolicyIncludeLogoCheckBox
                    textboxLogoName = Me.PolicyLogoFileNameTextBox
                    buttonLogo = Me.logoPolicyButton

            End Select

            ' The style id is resolved again from the selected name on every call, so the result
            ' always follows the style currently shown in the page style combo.
            Dim row As DataRow = _
                _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                     page)

            ' A style may have no logo row for a page. That case is handled below as "no logo"
            ' rather than as an error.
            If row IsNot Nothing Then

                ' Show drives both controls together, so the logo button is never enabled while
                ' the logo is excluded.
                If CType(row("Show"), Boolean) Then

                    checkBoxLogo.Checked = True
                    buttonLogo.Enabled = True

                Else

                    checkBoxLogo.Checked = False
                    buttonLogo.Enabled = False

                End If

                ' Both DBNull and empty text clear the file name box, so a name from the
                ' previously selected style never lingers.
                If IsDBNull(row("FileName")) = False Then

                    If String.IsNullOrEmpty(CType(row("FileName"), String)) = False Then
                        textboxLogoName.Text = row("FileName").ToString
                    Else
                        textboxLogoName.Text = String.Empty
                    End If
                Else
                    textboxLogoName.Text = String.Empty
                End If

            Else

                ' Same reset as a hidden logo with no file name.
                checkBoxLogo.Checked = False
                buttonLogo.Enabled = False
                textboxLogoName.Text = String.Empty

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateLogoDetails", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the background preview for Cover or Header from the Pages row. The stored value is a
    ''' packed ARGB integer held as text; a missing or empty value means white.
    ''' </summary>
    Private Sub UpdateBackgroundColor(ByVal page As String)

        Try

            Dim backgroundPictureBox As PictureBox = Nothing

            Dim row As DataRow = _
                _pages.GetPagesDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                        page)

            ' With no Pages row, nothing is assigned, and the preview keeps the colour from the
            ' previously selected style.
            If row IsNot Nothing Then

                ' Only Cover and Header have preview boxes. Any other page leaves the box Nothing,
                ' and the colour assignment throws into the Catch.
                Select Case page

                    Case "Cover"
                        backgroundPictureBox = Me.coverBackgroundPictureBox

                    Case "Header"
                        backgroundPictureBox = Me.headerBackgroundPictureBox

                End Select

                If IsDBNull(row("BackgroundColor")) = False Then

                    If String.IsNullOrEmpty(CType(row("BackgroundColor"), String)) Then

                        backgroundPictureBox.BackColor = System.Drawing.Color.FromName("White")

                    Else

                        ' The text is converted to Integer and unpacked as alpha, red, green and
                        ' blue. For example, "-1" is &HFFFFFFFF (opaque white), and "-16777216" is
                        ' &HFF000000 (opaque black).
                        backgroundPictureBox.BackColor = Color.FromArgb(CType(row("BackgroundColor"), Integer))

                    End If
                Else
                    backgroundPictureBox.BackColor = System.Drawing.Color.FromName("White")
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateBackgroundColor", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

#Region "Show Font Dialog with Font Attributes"

    ''' <summary>
    ''' Shared Click handler for the three font buttons. The button's Tag ("Cover", "Header" or
    ''' "Policy") selects the textarea combo and label, and it is also the page key for the FontSet
    ''' lookup, so each Tag must be one of those exact strings. The dialog is seeded from the row;
    ''' on OK the chosen font and colour are written back into the row and the label is refreshed.
    ''' Unlike the other methods, this one has no Try, so its errors are not caught here.
    ''' </summary>
    Private Sub fontCoverButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontCoverButton.Click, fontHeaderButton.Click, fontPolicyButton.Click

        Dim icol As Collection
        Dim drFontSet As DataRow
        ' Make an instance of the clicked button
        Dim buttonClicked As Windows.Forms.Button = CType(sender, Windows.Forms.Button)
        ' Style starts as regular
        Dim style As FontStyle
        ' These are set by the Select Case below. An unmatched Tag leaves them Nothing, and
        ' reading cbo.Tag then throws.
        Dim label As Label = Nothing
        Dim cbo As ComboBox = Nothing

        ' Select case Tag property of the font button (cover, header or policy
        Select Case buttonClicked.Tag.ToString

            ' Set combobox associated with this button (contains textarea names)
            Case "Cover"
                cbo = Me.paraCoverComboBox
                label = Me.fontCoverLabel

            Case "Header"
                cbo = Me.paraHeaderComboBox
                label = Me.fontHeaderLabel

            Case "Policy"
                cbo = Me.titleFldsPolicyComboBox
                label = Me.fontPolicyLabel

        End Select

        ' Make an instance of the collection that contains textarea ID's
        ' the purpose is to get count of textarea names based on pagestyle name
        icol = cbo.Tag

        ' make an instance of the datarow that contains the font info from selected items
        ' in the associated combo box, reference id is by page or heading, entity, callout etc and page (cover, header, policy)
        drFontSet = _fontset.GetFontSetDataRow2( _
                 _pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                 buttonClicked.Tag.ToString, _
                 CType(icol(cbo.SelectedIndex.ToString), String))

        ' Show colors in the FontDialog1
        Me.FontDialog1.ShowColor = True

        ' Set the font dialog properties to the font and font color specified in the XML file.

        If CType(drFontSet("Bold"), Boolean) Then
            ' Same flag assembly as in UpdateFontLabel, starting from Regular because style has no
            ' initial value.
            style = style Or System.Drawing.FontStyle.Bold
        End If

        If CType(drFontSet("Italic"), Boolean) Then
            style = style Or System.Drawing.FontStyle.Italic
        End If

        If CType(drFontSet("Underline"), Boolean) Then
            style = style Or System.Drawing.FontStyle.Underline
        End If

        With Me.FontDialog1
            ' Seeds the dialog with the stored font. FontSize must parse as a whole number here as
            ' well.
            .Font = New Font(drFontSet("FontName").ToString, _
                 Integer.Parse(drFontSet("FontSize").ToString), _
                 style)

            ' When the row has no colour, the dialog's Color is left unchanged, so it keeps
            ' whatever colour the shared dialog last held.
            If (IsDBNull(drFontSet("FontColor")) = False) Then

                If String.IsNullOrEmpty(CType(drFontSet("FontColor"), String)) = False Then
                    .Color = System.Drawing.Color.FromName(drFontSet("FontColor").ToString)
                End If

            End If

        End With

        ' If OK button in dialog box is clicked, get the properties and put it back in the database.
        If Me.FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The row changes only on OK; Cancel leaves both the stored data and the label
            ' untouched. The row is edited in place, so later lookups for this style and textarea
            ' see the new values.
            With Me.FontDialog1

                drFontSet("FontName") = .Font.Name
                drFontSet("FontSize") = .Font.Size
                drFontSet("Bold") = .Font.Bold
                drFontSet("Italic") = .Font.Italic
                drFontSet("Underline") = .Font.Underline
                ' Color.Name is stored, and UpdateFontLabel reads it back through Color.FromName.
                drFontSet("FontColor") = .Color.Name

            End With

            ' Update the font labels with new font information
            Me.UpdateFontLabel(label, buttonClicked.Tag.ToString, icol(cbo.SelectedIndex.ToString))

        End If

    End Sub

#End Region

#Region "Paragraph alignment"

    ''' <summary>
    ''' Sets the current cover textarea's stored alignment to Left and checks only the Left button.
    ''' The guard makes a click on the already-checked button do nothing, so the four buttons act as
    ''' a radio group. The textarea is found through the cover combo's Tag collection, as in the
    ''' other handlers.
    ''' </summary>
    Private Sub coverLeftToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles coverLeftToolStripButton.Click

        ' The row is written before the buttons change, so if the lookup throws, neither the
        ' stored alignment nor the buttons change and the Catch reports the error.
        Try

            ' Any state other than Unchecked, including Indeterminate, exits without writing to
            ' the row.
            If Me.coverLeftToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraCoverComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Cover", _
                                            icol(Me.paraCoverComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Left"

            ' Set toolstrip buttons
            Me.coverLeftToolStripButton.CheckState = CheckState.Checked
            Me.coverCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.coverRightToolStripButton.CheckState = CheckState.Unchecked
            Me.coverJustifyToolStripButton.CheckState = CheckState.Unchecked

        Catch ex As Exception
            ' The error is reported and swallowed, and the alignment buttons keep their earlier
            ' states.
            MessageBox.Show(ex.Message, "Error in coverLeftToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Center counterpart of the cover Left handler: the same guard, lookup and button update,
    ''' writing "Center".
    ''' </summary>
    Private Sub coverCenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles coverCenterToolStripButton.Click

        Try

            If Me.coverCenterToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraCoverComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Cover", _
                                            icol(Me.paraCoverComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Center"

            ' Set toolstrip buttons
            Me.coverLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.coverCenterToolStripButton.CheckState = CheckState.Checked
            Me.coverRightToolStripButton.CheckState = CheckState.Unchecked
            Me.coverJustifyToolStripButton.CheckState = CheckState.Unchecked

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in coverCenterToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Right counterpart, writing "Right", the value UpdateAlignmentToolStrip maps back to the
    ''' Right button.
    ''' </summary>
    Private Sub coverRightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles coverRightToolStripButton.Click

        Try

            If Me.coverRightToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraCoverComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Cover", _
                                            icol(Me.paraCoverComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Right"

            ' Set toolstrip buttons
            Me.coverLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.coverCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.coverRightToolStripButton.CheckState = CheckState.Checked
            Me.coverJustifyToolStripButton.CheckState = CheckState.Unchecked

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in coverRightToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Justify counterpart. "Justify" is also what the buttons show when Align is missing or empty,
    ''' so choosing it makes that default explicit in the row.
    ''' </summary>
    Private Sub coverJustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles coverJustifyToolStripButton.Click

        Try

            If Me.coverJustifyToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraCoverComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Cover", _
                                            icol(Me.paraCoverComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Justify"

            ' Set toolstrip buttons
            Me.coverLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.coverCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.coverRightToolStripButton.CheckState = CheckState.Unchecked
            Me.coverJustifyToolStripButton.CheckState = CheckState.Checked

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in coverJustifyToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Header counterpart of the cover Left handler, using the header combo's collection and
    ''' "Header" as the page key.
    ''' </summary>
    Private Sub headerLeftToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles headerLeftToolStripButton.Click

        Try

            If Me.headerLeftToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraHeaderComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Header", _
                                            icol(Me.paraHeaderComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Left"

            ' Set toolstrip buttons
            Me.headerLeftToolStripButton.CheckState = CheckState.Checked
            Me.headerCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.headerRightToolStripButton.CheckState = CheckState.Unchecked
            Me.headerJustifyToolStripButton.CheckState = CheckState.Unchecked

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in headerLeftToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Header Center handler: it writes "Center" for the selected header textarea and leaves only
    ''' the Center button checked.
    ''' </summary>
    Private Sub headerCenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles headerCenterToolStripButton.Click

        Try

            If Me.headerCenterToolStripButton.CheckState <> CheckState.Unchecked Then

                Exit Sub

            End If

            ' Get collection
            Dim icol As Collection = Me.paraHeaderComboBox.Tag

            ' Get datarow
            Dim row As DataRow = _
                _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(Me.pageStyleComboBox.SelectedItem.ToString), _
                                            "Header", _
                                            icol(Me.paraHeaderComboBox.SelectedIndex.ToString))

            ' Set datarow field (attribute)
            row("Align") = "Center"

            ' Set toolstrip buttons
            Me.headerLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.headerCenterToolStripButton.CheckState = CheckState.Checked
            Me.headerRightToolStripButton.CheckState = CheckState.Unchecked
            Me.headerJustifyToolStripButton.CheckState = CheckState.Unchecked

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in headerCenterToolStripButton_Click", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

End Class
