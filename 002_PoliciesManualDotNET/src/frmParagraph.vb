''' <summary>
''' Collects paragraph formatting in a modal dialog and hands it back through properties. The caller
''' sets the properties before showing the form, because the Load handler runs InitForm, which reads
''' m_Alignment, m_SpaceBetween and m_LineSpacing to preselect the combo boxes. SpaceBefore and
''' SpaceAfter read and write the numeric controls directly, while the line-spacing pair is decoded
''' at load and encoded again only in btnOK_Click. Spacing is passed in twentieths of the point
''' value shown on screen, so the caller gets 240 for 12 pt.
''' </summary>
Public Class frmParagraph
    ''' <summary>
    ''' Alignment code supplied by the caller; only InitForm reads it, and the getter ignores it and
    ''' reads the combo box instead.
    ''' </summary>
    Private m_Alignment As Integer
    ''' <summary>
    ''' Positive means "At least" and negative means "Exactly", in twentieths of a point; zero means
    ''' LineSpacing decides.
    ''' </summary>
    Private m_SpaceBetween As Integer
    ''' <summary>
    ''' Extra line spacing in hundredths of a line beyond single: 50 is 1.5 lines, 100 is double,
    ''' and 150 is a multiple of 2.5.
    ''' </summary>
    Private m_LineSpacing As Integer

    '  Property: Paragraph Alignment
    Public Property ParaAlignment() As Integer
        Get
            Dim lVariable As Integer
            ' Maps list positions back to the codes that InitForm decodes: Left 1024, Centered 1,
            ' Right 2, Justified 2048. With no selection the getter returns 0.
            Select Case AlignComboBox.SelectedIndex
                Case 0
                    Return 1024
                Case 1
                    Return 1
                Case 2
                    Return 2
                Case 3
                    Return 2048
                Case Else
                    Return lVariable
            End Select
        End Get
        Set(ByVal value As Integer)
            m_Alignment = value
        End Set
    End Property

    '  Property: Space Before
    Public Property SpaceBefore() As Integer
        Get
            ' Decimal points times 20, converted to Integer; 12 pt gives 240.
            Return BeforeNumericUpDown.Value * 20
        End Get
        Set(ByVal value As Integer)
            ' The control accepts 0 to 1584 pt, so values from 0 to 31680 are valid. Setting it
            ' triggers the round-down handler: 250 gives 12.5 pt, then 12, and the getter then
            ' returns 240.
            BeforeNumericUpDown.Value = value / 20
        End Set
    End Property

    '  Property: Space After
    Public Property SpaceAfter() As Integer
        Get
            Return AfterNumericUpDown.Value * 20
        End Get
        Set(ByVal value As Integer)
            AfterNumericUpDown.Value = value / 20
        End Set
    End Property

    '  Property: Space Between
    Public Property SpaceBetween() As Integer
        Get
            Return m_SpaceBetween
        End Get
        Set(ByVal value As Integer)
            m_SpaceBetween = value
        End Set
    End Property

    '  Property: Line Spacing
    Public Property LineSpacing() As Integer
        Get
            ' Changed only by the setter and by btnOK_Click.
            Return m_LineSpacing
        End Get
        Set(ByVal value As Integer)
            m_LineSpacing = value
        End Set
    End Property

    '  Called when form loads
    Private Sub frmParagraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Paragraph"
        ' Must run after the caller has set the properties, since it copies the stored values into
        ' the controls.
        InitForm()
    End Sub

    '  Initialize form: populate controls and set current values
    Private Sub InitForm()
        '  Add options to comboboxes and set the current selection
        With AlignComboBox
            .Items.Clear()
            .Items.Add("Left")
            .Items.Add("Centered")
            .Items.Add("Right")
            .Items.Add("Justified")
        End With
        ' An unknown code leaves the alignment unselected.
        Select Case m_Alignment
            Case 1024
                AlignComboBox.SelectedIndex = 0
            Case 1
                AlignComboBox.SelectedIndex = 1
            Case 2
                AlignComboBox.SelectedIndex = 2
            Case 2048
                AlignComboBox.SelectedIndex = 3
            Case Else
        End Select

        '  Comboboxes are set up such that any changes made to SelectedIndex, 
        '  will also modify the rest of the form. DO NOT change SelectedIndex
        '  unless you are setting it's value, which updates all controls.
        With LineSpacingComboBox
            .Items.Clear()
            .Items.Add("Single")
            .Items.Add("1.5 lines")
            .Items.Add("Double")
            .Items.Add("At least")
            .Items.Add("Exactly")
            .Items.Add("Multiple")
        End With
        If m_SpaceBetween = 0 And m_LineSpacing = 0 Then
            ' Setting SelectedIndex fires SelectedIndexChanged, which resets the numeric control
            ' to a default. That is why every branch below assigns Value after the index. If both
            ' fields are nonzero, or LineSpacing is negative, nothing is selected and btnOK_Click
            ' leaves both fields unchanged.
            LineSpacingComboBox.SelectedIndex = 0
        ElseIf m_SpaceBetween = 0 And m_LineSpacing > 0 Then
            Select Case m_LineSpacing
                Case 50
                    LineSpacingComboBox.SelectedIndex = 1
                Case 100
                    LineSpacingComboBox.SelectedIndex = 2
                Case Else
                    LineSpacingComboBox.SelectedIndex = 5
                    ' Reverses the Multiple encoding: 150 gives 2.5 lines. The rounding handler
                    ' then snaps the value to a half, so 175 (2.75) becomes 2.5.
                    LineSpacingNumericUpDown.Value = (m_LineSpacing / 100) + 1
            End Select
        ElseIf m_SpaceBetween <> 0 And m_LineSpacing = 0 Then
            If m_SpaceBetween > 0 Then
                LineSpacingComboBox.SelectedIndex = 3
                ' 240 gives 12 pt; 250 gives 12.5, which the handler floors to 12.
                LineSpacingNumericUpDown.Value = m_SpaceBetween / 20
            ElseIf m_SpaceBetween < 0 Then
                LineSpacingComboBox.SelectedIndex = 4
                ' The sign only marks "Exactly": -240 shows as 12 pt.
                LineSpacingNumericUpDown.Value = System.Math.Abs(m_SpaceBetween) / 20
            End If
        End If
    End Sub

    '  Called when OK button is clicked
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '  Set member variables to values' corresponding properties
        '  --------   ATTENTION!!!  ------
        '  No need to set "ParaAlignment" again, because its property
        '  has the m_Alignment set up and the private variable have already been 
        '  set when it was changed. Also, "SpaceBefore" &  "SpaceAfter" have no 
        '  special private variables set up, as it reference directly the private 
        '  variable being set in the form (BeforeNumericUpDown.Value and 
        '  AfterNumericUpDown.Value)
        '  -------------------------------
        Select Case LineSpacingComboBox.SelectedIndex
            ' Inverse of the decoding in InitForm, so a value passes through unchanged when the
            ' dialog is reopened.
            Case 0
                m_SpaceBetween = 0
                m_LineSpacing = 0
            Case 1
                m_SpaceBetween = 0
                m_LineSpacing = 50
            Case 2
                m_SpaceBetween = 0
                m_LineSpacing = 100
            Case 3
                ' Example: 12 pt is stored as 240.
                m_SpaceBetween = System.Math.Abs(LineSpacingNumericUpDown.Value) * 20
                m_LineSpacing = 0
            Case 4
                ' The negative sign marks "Exactly": 12 pt is stored as -240.
                m_SpaceBetween = System.Math.Abs(LineSpacingNumericUpDown.Value) * -20
                m_LineSpacing = 0
            Case 5
                m_SpaceBetween = 0
                If LineSpacingNumericUpDown.Value - 1 < 0 Then
                    m_LineSpacing = 0
                Else
                    ' 2.5 is stored as 150. Values below 1, such as 0.5, were clamped to 0 above
                    ' and so store the same as Single.
                    m_LineSpacing = (LineSpacingNumericUpDown.Value - 1) * 100
                End If
        End Select

        '  Exit form
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' btnOK has no DialogResult in the designer, so it is set here before closing, and
        ' ShowDialog returns OK.
        Me.Close()

    End Sub

    ''' <summary>
    ''' btnCancel already carries DialogResult.Cancel and is the form's CancelButton. This handler
    ''' sets the same result and closes.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '  Called when selection in LineSpacingComboBox changes
    Private Sub LineSpacingComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineSpacingComboBox.SelectedIndexChanged
        '  Set the settings for LineSpacingNumericUpDown according to the
        '  current combobox selection
        Select Case LineSpacingComboBox.SelectedIndex
            ' The preset modes blank the displayed text and disable the control, but Value keeps
            ' its old number; btnOK_Click ignores it for these modes.
            Case 0  '  Single
                LineSpacingNumericUpDown.ResetText()
                LineSpacingNumericUpDown.Enabled = False
                PtLabel.Visible = False
            Case 1  '  1.5 lines
                LineSpacingNumericUpDown.ResetText()
                LineSpacingNumericUpDown.Enabled = False
                PtLabel.Visible = False
            Case 2  '  Double
                LineSpacingNumericUpDown.ResetText()
                LineSpacingNumericUpDown.Enabled = False
                PtLabel.Visible = False
            Case 3  '  At least
                LineSpacingNumericUpDown.Enabled = True
                PtLabel.Visible = True
                LineSpacingNumericUpDown.Minimum = 0
                LineSpacingNumericUpDown.Maximum = 1584
                LineSpacingNumericUpDown.Increment = 1
                ' Going through 0 makes the assignment to 12 a real change even when Value is
                ' already 12. That redraws the text blanked by ResetText and runs the rounding
                ' handler.
                LineSpacingNumericUpDown.Value = 0
                LineSpacingNumericUpDown.Value = 12
            Case 4  '  Exactly
                LineSpacingNumericUpDown.Enabled = True
                PtLabel.Visible = True
                LineSpacingNumericUpDown.Minimum = 0
                LineSpacingNumericUpDown.Maximum = 1584
                LineSpacingNumericUpDown.Increment = 1
                LineSpacingNumericUpDown.Value = 0
                LineSpacingNumericUpDown.Value = 12
            Case 5  '  Multiple
                LineSpacingNumericUpDown.Enabled = True
                PtLabel.Visible = False
                LineSpacingNumericUpDown.Minimum = 0
                ' Multiples range from 0 to 132 in half-line steps; the default of 3 means triple
                ' spacing.
                LineSpacingNumericUpDown.Maximum = 132
                LineSpacingNumericUpDown.Increment = 0.5D
                LineSpacingNumericUpDown.Value = 0
                LineSpacingNumericUpDown.Value = 3
        End Select
    End Sub

    Private Sub LineSpacingNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineSpacingNumericUpDown.ValueChanged
        '  Keep LineSpacingNumericUpDown value to the nearest integer if
        '  selected value is no Multiple
        If LineSpacingComboBox.SelectedIndex = 3 Or LineSpacingComboBox.SelectedIndex = 4 Then
            ' Whole points only: 12.7 becomes 12. Assigning Value here re-enters this handler
            ' once; the second pass finds an integer and stops.
            LineSpacingNumericUpDown.Value = System.Math.Floor(LineSpacingNumericUpDown.Value)
        ElseIf LineSpacingComboBox.SelectedIndex = 5 Then
            ' Snaps a fraction down to .0 or .5: 2.75 becomes 2.5, 2.3 becomes 2, and 2.5 is
            ' unchanged, so the re-entered call ends.
            If LineSpacingNumericUpDown.Value - System.Math.Floor(LineSpacingNumericUpDown.Value) > 0.5 Then
                LineSpacingNumericUpDown.Value = System.Math.Floor(LineSpacingNumericUpDown.Value) + 0.5
            ElseIf LineSpacingNumericUpDown.Value - System.Math.Floor(LineSpacingNumericUpDown.Value) < 0.5 _
                And LineSpacingNumericUpDown.Value - System.Math.Floor(LineSpacingNumericUpDown.Value) > 0 Then
                LineSpacingNumericUpDown.Value = System.Math.Floor(LineSpacingNumericUpDown.Value)
            End If
        End If
    End Sub

    '  Called when value of NumericUpDown changes
    Private Sub BeforeNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeNumericUpDown.ValueChanged
        '  Round value down to a multiple of 6
        Dim lVariable As Integer = System.Math.Floor(BeforeNumericUpDown.Value / 6)
        ' Example: 17 gives Floor(2.83) = 2, so 12. A multiple of 6 is left alone, which ends the
        ' re-entry.
        BeforeNumericUpDown.Value = lVariable * 6
    End Sub

    '  Called when value of NumericUpDown changes
    Private Sub AfterNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AfterNumericUpDown.ValueChanged
        '  Round value down to a multiple of 6
        Dim lVariable As Integer = System.Math.Floor(AfterNumericUpDown.Value / 6)
        ' Same rounding as for Before, so 23 becomes 18.
        AfterNumericUpDown.Value = lVariable * 6
    End Sub

End Class
