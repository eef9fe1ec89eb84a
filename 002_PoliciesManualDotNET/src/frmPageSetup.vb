Imports SubSystems.TE

''' <summary>
''' Shows and applies page margins and orientation for a Tern editor control passed in through
''' MTern, which must be set before the form loads. Load reads the cursor position, the section
''' count, the current section's margins and the current page's orientation. It fills the margin
''' boxes, pushes one orientation button and builds the Apply-to list. The orientation buttons keep
''' exactly one pushed, with the matching preview picture visible. OK writes the values back to the
''' cursor's section, from the cursor forward, or to every section, as chosen in the list, using the
''' cursor and section count saved at load, then closes the form.
''' </summary>
Public Class frmPageSetup

#Region "private variables"

    ''' <summary>
    ''' Section count returned by TerGetMarginEx at load. Above 1 it selects the three-item Apply-to
    ''' list and the multi-section branch in OK; otherwise the two-item list is used. It stays 0 in
    ''' spreadsheet mode.
    ''' </summary>
    Private m_TotalSects As Integer
    ''' <summary>
    ''' Cursor position captured at load. OK tests it to decide on the section-break calls and moves
    ''' the cursor back to it after walking the pages.
    ''' </summary>
    Private m_CurLine, m_CurCol As Integer
    ''' <summary>
    ''' Editor margin units per displayed unit; 567 is paired with the cm label. Load divides by it
    ''' and OK multiplies by it, so 1134 units show as 2.00 and 2.00 goes back as 1134.
    ''' </summary>
    Private m_MFactor As Integer
    Private _MTern As Tern
    Private _HideMargins As Boolean
    Private _HidePreview As Boolean = False
    Private _isSpreadSheet As Boolean = False

#End Region

#Region "properties"

    Public WriteOnly Property MTern() As Tern
        Set(ByVal value As Tern)
            _MTern = value
        End Set
    End Property

    ''' <summary>
    ''' Whatever value is assigned, the margins group is hidden, the tab is retitled and the other
    ''' two groups move up into its space on a shorter form.
    ''' </summary>
    Public WriteOnly Property HideMargins() As Boolean
        Set(ByVal value As Boolean)
            _HideMargins = value
            GroupBox1.Visible = False
            TabControl1.TabPages(0).Title = "Orientation"
            GroupBox2.Location = New Point(8, 3)
            GroupBox3.Location = New Point(8, 95)
            Me.Size = New Size(Me.Width, 290)
        End Set
    End Property

    ''' <summary>
    ''' Hides the Orientation group (GroupBox2) when True and shows it when False; only True
    ''' shrinks the form to 278 pixels high.
    ''' </summary>
    Public WriteOnly Property HidePreview() As Boolean
        Set(ByVal value As Boolean)
            _HidePreview = value
            GroupBox2.Visible = Not value
            If value Then
                Me.Size = New Size(Me.Width, 278)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When True, Load only adds the inch label and leaves margins, orientation and the Apply-to
    ''' list unset. The list is then empty, SelectedIndex is -1, and OK matches no case and just
    ''' closes.
    ''' </summary>
    Public WriteOnly Property IsSpreadSheet() As Boolean
        Set(ByVal value As Boolean)
            _isSpreadSheet = value
        End Set
    End Property

#End Region

#Region "form events"

    ' ** >>> Start Revision 12.1.2008
    Private Sub frmPageSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Page Setup"
            Me.PortraitButtonWithStyle.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Command
            Me.PortraitButtonWithStyle.Style = Crownwood.DotNetMagic.Common.VisualStyle.ThemedCommand
            Me.LandscapeButtonWithStyle.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Command
            Me.LandscapeButtonWithStyle.Style = Crownwood.DotNetMagic.Common.VisualStyle.ThemedCommand
            Dim mStrTerField As tc.StrTerField
            _MTern.GetTerFields(mStrTerField)
            Dim i As Integer
            m_CurLine = mStrTerField.CurLine
            m_CurCol = mStrTerField.CurCol
            Dim CurPage As Integer = _MTern.TerPageFromLine(m_CurLine)
            If Not _isSpreadSheet Then
                m_MFactor = 567
                If m_MFactor = 567 Then
                    GroupBox1.Text &= " (cm)"
                ElseIf m_MFactor = 1440 Then
                    GroupBox1.Text &= " (inch)"
                End If
                Dim MLeft, MRight, MTop, MBottom As Integer
                ' The -2 call reads the margins of the cursor's section into the four locals and
                ' returns the section count.
                m_TotalSects = _MTern.TerGetMarginEx(-2, MLeft, MRight, MTop, MBottom, i, i)
                ' Integer divided by Integer yields a Double here. A result outside the boxes'
                ' default 0 to 100 range throws, and the Catch below reports it in a message box.
                TopMNumericUpDown.Value = MTop / m_MFactor
                BottomMNumericUpDown.Value = MBottom / m_MFactor
                LeftMNumericUpDown.Value = MLeft / m_MFactor
                RightMNumericUpDown.Value = MRight / m_MFactor
                'setting orientation
                PortraitButtonWithStyle.Pushed = _MTern.TerGetPageOrient(CurPage)
                LandscapeButtonWithStyle.Pushed = Not _MTern.TerGetPageOrient(CurPage)
                PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
                LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed

                'apply to
                With ApplyToComboBox
                    .Items.Clear()
                    ' Item order depends on the section count, and btnOk_Click maps SelectedIndex
                    ' by the same order. With several sections, 0, 1 and 2 mean section, forward
                    ' and whole; with one section, 0 is the whole document and 1 is forward.
                    If m_TotalSects > 1 Then
                        .Items.Add("This section")
                        .Items.Add("This point forward")
                        .Items.Add("Whole document")
                        .SelectedIndex = 0
                    Else
                        .Items.Add("Whole document")
                        .Items.Add("This point forward")
                        .SelectedIndex = 0
                    End If

                End With
            Else
                GroupBox1.Text &= " (inch)"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmPageSetup_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ' ** <<< End Revision


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each orientation button forces itself pushed and the other released, so the pair acts like
    ''' radio buttons; the choice is read only when OK is pressed.
    ''' </summary>
    Private Sub PortraitButtonWithStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortraitButtonWithStyle.Click
        PortraitButtonWithStyle.Pushed = True
        LandscapeButtonWithStyle.Pushed = False
        PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
        LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed
    End Sub

    Private Sub LandscapeButtonWithStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandscapeButtonWithStyle.Click
        PortraitButtonWithStyle.Pushed = False
        LandscapeButtonWithStyle.Pushed = True
        PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
        LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed
    End Sub

    ' ** >>> Start Revision 12.1.2008
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' TerGetSectInfo fills i, j, CheckSum and k, and i and j then go to TerSetSectEx; later, i
        ' and j are reused for section numbers and page lines.
        Dim i, j, k As Integer, CheckSum As Boolean
        If m_TotalSects > 1 Then
            Select Case ApplyToComboBox.SelectedIndex
                Case 0 ' * this section
                    ' Orientation and -2 margins act on the section holding the cursor, which is
                    ' still where Load found it.
                    _MTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed, True)
                    _MTern.TerSetMarginEx(-2, LeftMNumericUpDown.Value * m_MFactor, RightMNumericUpDown.Value * m_MFactor, TopMNumericUpDown.Value * m_MFactor, BottomMNumericUpDown.Value * m_MFactor, -1, -1, True)
                Case 1 ' * this point forward
                    If m_CurLine > 0 Or m_CurCol > 0 Then   ' * there is selection, we try to select the current sector only
                        _MTern.TerSectBreak(True)
                        _MTern.TerGetSectInfo(i, j, CheckSum, k)
                        _MTern.TerSetSectEx(i, j, True, 0)
                    End If
                    ' Repaginating before reading TotalPages and page sections lets the loop see
                    ' the pages as they stand after any break.
                    _MTern.TerRepaginate(True)
                    Dim MStrTerField As tc.StrTerField
                    _MTern.GetTerFields(MStrTerField)
                    Dim NumPages As Integer = MStrTerField.TotalPages
                    Dim CurRow As Integer = MStrTerField.CurLine
                    Dim CurPage As Integer = _MTern.TerPageFromLine(CurRow)
                    Dim CurSect As Integer = _MTern.TerGetSeqSect(_MTern.TerGetPageSect(CurPage))
                    Dim lastSect As Integer = -1 'init sect

                    ' Visits the first page of each section at or after the cursor's section, once
                    ' per section through lastSect. With pages in sections 0, 0, 1, 1, 2 and
                    ' CurSect 1, pages 2 and 4 are changed.
                    For index As Integer = 0 To NumPages - 1
                        i = _MTern.TerGetSeqSect(_MTern.TerGetPageSect(index))
                        If i >= CurSect And i <> lastSect Then 'sect changed
                            lastSect = i
                            j = _MTern.TerGetPageFirstLine(index)
                            ' The cursor is moved because orientation and -2 margins act on the
                            ' cursor's section.
                            _MTern.SetTerCursorPos(j, 0, True) ' go to beginning of new page to set orientaion, margins
                            _MTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed, True)
                            _MTern.TerSetMarginEx(-2, LeftMNumericUpDown.Value * m_MFactor, RightMNumericUpDown.Value * m_MFactor, TopMNumericUpDown.Value * m_MFactor, BottomMNumericUpDown.Value * m_MFactor, -1, -1, True)
                        End If
                    Next
                    ' Restores the position saved at load, not the position after the section
                    ' break.
                    _MTern.SetTerCursorPos(m_CurLine, m_CurCol, True) ' after sect set, set cursor back
                Case 2 ' * whole document
                    Dim mStrTerField As tc.StrTerField
                    _MTern.GetTerFields(mStrTerField)
                    Dim numPages As Integer = mStrTerField.TotalPages
                    Dim lastSect As Integer = -1 'init sect

                    ' Same walk as above, but it covers every section from page 0 and sets only
                    ' orientation. Margins are set once afterwards with -1, which this code uses
                    ' for the whole document.
                    For index As Integer = 0 To numPages - 1
                        i = _MTern.TerGetSeqSect(_MTern.TerGetPageSect(index))
                        If i <> lastSect Then 'sect changed
                            lastSect = i
                            j = _MTern.TerGetPageFirstLine(index)
                            _MTern.SetTerCursorPos(j, 0, True) ' go to beginning of new page to set orientaion, margins
                            _MTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed, True)
                        End If
                    Next
                    _MTern.TerSetMarginEx(-1, LeftMNumericUpDown.Value * m_MFactor, RightMNumericUpDown.Value * m_MFactor, TopMNumericUpDown.Value * m_MFactor, BottomMNumericUpDown.Value * m_MFactor, -1, -1, True)
                    _MTern.SetTerCursorPos(m_CurLine, m_CurCol, True) ' after sect set, set cursor back
            End Select
        Else
            Select Case ApplyToComboBox.SelectedIndex
                Case 0 ' * whole document
                    _MTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed, True)
                    _MTern.TerSetMarginEx(-1, LeftMNumericUpDown.Value * m_MFactor, RightMNumericUpDown.Value * m_MFactor, TopMNumericUpDown.Value * m_MFactor, BottomMNumericUpDown.Value * m_MFactor, -1, -1, True)
                Case 1 ' this point forward
                    ' With one section, orientation and margins go straight to the cursor's
                    ' section, with no repaginating and no walk over the pages.
                    If m_CurLine > 0 Or m_CurCol > 0 Then   ' * there is selection, we try to select the current sector only
                        _MTern.TerSectBreak(True)
                        _MTern.TerGetSectInfo(i, j, CheckSum, k)
                        _MTern.TerSetSectEx(i, j, True, 0)
                    End If
                    _MTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed, True)
                    _MTern.TerSetMarginEx(-2, LeftMNumericUpDown.Value * m_MFactor, RightMNumericUpDown.Value * m_MFactor, TopMNumericUpDown.Value * m_MFactor, BottomMNumericUpDown.Value * m_MFactor, -1, -1, True)
            End Select

        End If
        ' Close runs on every branch, including when no Apply-to item matched.
        Me.Close()
    End Sub
    ' ** <<< End Revision
#End Region

End Class
