' Stand-in for the Crownwood.DotNetMagic library, tab part: TabControl draws a strip of page titles
' (top or bottom, or none when its tabs are hidden) and shows the selected TabPage in the rest,
' raising SelectionChanged(tabControl, oldPage, newPage) when the selection changes. TabbedGroups
' keeps a sequence of leaves, each a TabControl of its own, and lays them out one after another,
' sharing the room left over their minimum sizes in proportion to each leaf's Space.

Namespace Crownwood.DotNetMagic.Controls

    ''' <summary>
    ''' Adding or removing pages through a TabPageCollection calls back into the owning TabControl,
    ''' which keeps only its selected page visible and sized to the page area on each layout.
    ''' SelectionChanged fires when SelectedTab changes, whether set in code or by a left click on a
    ''' title, and when the selected page is removed, which selects its neighbour; a page shown on
    ''' being added raises no event. Each leaf of TabbedGroups starts with its tabs hidden, and
    ''' every new leaf raises TabControlCreated and a fresh layout.
    ''' </summary>
    Public Enum HideTabsModes
        ShowAlways = 0
        HideAlways = 1
    End Enum

    Public Enum LayoutDirection
        Horizontal
        Vertical
    End Enum

    Public Class TabPage
        Inherits Panel

        Private _title As String
        Private _image As Image
        Friend Owner As TabControl

        Public Sub New()
            Me.New(String.Empty, Nothing)
        End Sub

        ''' <summary>A page that holds one control, filling it.</summary>
        Public Sub New(ByVal title As String, ByVal control As System.Windows.Forms.Control)
            _title = title
            If control IsNot Nothing Then
                control.Dock = DockStyle.Fill
                Controls.Add(control)
            End If
            Me.Control = control
        End Sub

        Public ReadOnly Property Control As System.Windows.Forms.Control

        ' Colours and tip of the library's tab drawing; kept as set.
        Public Property ToolTip As String
        Public Property InactiveBackColor As Color
        Public Property InactiveTextBackColor As Color
        Public Property InactiveTextColor As Color
        Public Property SelectBackColor As Color
        Public Property SelectTextBackColor As Color
        Public Property SelectTextColor As Color

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                _title = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        ''' <summary>Setting True selects the page; setting False leaves the selection alone.</summary>
        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectedTab = Me
            End Set
        End Property

        Public Shadows Sub [Select]()
            Selected = True
        End Sub
    End Class

    Public Class TabPageCollection
        Private ReadOnly _owner As TabControl
        Private ReadOnly _list As New List(Of TabPage)

        Friend Sub New(ByVal owner As TabControl)
            _owner = owner
        End Sub

        Public Sub Add(ByVal page As TabPage)
            _list.Add(page)
            page.Owner = _owner
            page.Visible = False
            _owner.Controls.Add(page)
            _owner.PageAdded(page)
        End Sub

        Public Sub AddRange(ByVal pages() As TabPage)
            For Each p As TabPage In pages
                Add(p)
            Next
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            Dim page As TabPage = _list(index)
            _list.RemoveAt(index)
            page.Owner = Nothing
            _owner.Controls.Remove(page)
            _owner.PageRemoved(page, index)
        End Sub

        Public Sub Clear()
            For i As Integer = _list.Count - 1 To 0 Step -1
                RemoveAt(i)
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TabPage
            Get
                Return _list(index)
            End Get
        End Property

        Friend Function IndexOf(ByVal page As TabPage) As Integer
            Return _list.IndexOf(page)
        End Function
    End Class

    Public Class TabControl
        Inherits Control

        Private _selected As TabPage
        Private _pendingIndex As Integer = -1
        Private _hideTabsMode As HideTabsModes
        Private _positionTop As Boolean
        Private _left, _top, _right, _bottom As Integer

        Public Event SelectionChanged(ByVal sender As TabControl, ByVal oldPage As TabPage, ByVal newPage As TabPage)

        Public Sub New()
            TabPages = New TabPageCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property TabPages As TabPageCollection

        ' Settings of the library's tab drawing that change nothing here; kept as set.
        Public Property OfficeDockSides As Boolean
        Public Property ShowDropSelect As Boolean
        Public Property TextTips As Boolean
        Public Property IDEPixelBorder As Boolean = True

        Public Property BoldSelectedPage As Boolean
            Get
                Return _bold
            End Get
            Set(ByVal value As Boolean)
                _bold = value
                Invalidate()
            End Set
        End Property
        Private _bold As Boolean

        Public Property HideTabsMode As HideTabsModes
            Get
                Return _hideTabsMode
            End Get
            Set(ByVal value As HideTabsModes)
                _hideTabsMode = value
                Relayout()
            End Set
        End Property

        ''' <summary>True: the titles run along the top; False: along the bottom.</summary>
        Public Property PositionTop As Boolean
            Get
                Return _positionTop
            End Get
            Set(ByVal value As Boolean)
                _positionTop = value
                Relayout()
            End Set
        End Property

        ''' <summary>The offsets move the page's edges outward (negative) or inward.</summary>
        Public Property ControlLeftOffset As Integer
            Get
                Return _left
            End Get
            Set(ByVal value As Integer)
                _left = value
                Relayout()
            End Set
        End Property

        Public Property ControlTopOffset As Integer
            Get
                Return _top
            End Get
            Set(ByVal value As Integer)
                _top = value
                Relayout()
            End Set
        End Property

        Public Property ControlRightOffset As Integer
            Get
                Return _right
            End Get
            Set(ByVal value As Integer)
                _right = value
                Relayout()
            End Set
        End Property

        Public Property ControlBottomOffset As Integer
            Get
                Return _bottom
            End Get
            Set(ByVal value As Integer)
                _bottom = value
                Relayout()
            End Set
        End Property

        Public Property SelectedTab As TabPage
            Get
                Return _selected
            End Get
            Set(ByVal value As TabPage)
                If value Is _selected OrElse (value IsNot Nothing AndAlso value.Owner IsNot Me) Then Exit Property
                Dim old As TabPage = _selected
                ShowPage(value)
                RaiseEvent SelectionChanged(Me, old, value)
            End Set
        End Property

        ''' <summary>-1 when no page is selected. An index set before its page is added selects
        ''' that page when it comes; one out of range otherwise changes nothing.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return If(_selected Is Nothing, -1, TabPages.IndexOf(_selected))
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < TabPages.Count Then
                    SelectedTab = TabPages(value)
                ElseIf TabPages.Count = 0 Then
                    _pendingIndex = value
                End If
            End Set
        End Property

        ''' <summary>The first page added, or the one a pending SelectedIndex names, is shown
        ''' without raising SelectionChanged.</summary>
        Friend Sub PageAdded(ByVal page As TabPage)
            Dim index As Integer = TabPages.IndexOf(page)
            If _selected Is Nothing OrElse index = _pendingIndex Then
                If index = _pendingIndex Then _pendingIndex = -1
                ShowPage(page)
            Else
                Relayout()
            End If
        End Sub

        Friend Sub PageRemoved(ByVal page As TabPage, ByVal index As Integer)
            If page IsNot _selected Then Relayout() : Exit Sub
            Dim newPage As TabPage = Nothing
            If TabPages.Count > 0 Then newPage = TabPages(Math.Min(index, TabPages.Count - 1))
            ShowPage(newPage)
            RaiseEvent SelectionChanged(Me, page, newPage)
        End Sub

        Private Sub ShowPage(ByVal page As TabPage)
            _selected = page
            For i As Integer = 0 To TabPages.Count - 1
                TabPages(i).Visible = (TabPages(i) Is page)
            Next
            Relayout()
        End Sub

        Private Sub Relayout()
            PerformLayout()
            Invalidate()
        End Sub

        Private ReadOnly Property TabsShown As Boolean
            Get
                Return _hideTabsMode = HideTabsModes.ShowAlways
            End Get
        End Property

        Private ReadOnly Property StripHeight As Integer
            Get
                Return If(TabsShown, Font.Height + 10, 0)
            End Get
        End Property

        Private Function StripBounds() As Rectangle
            Dim h As Integer = StripHeight
            Return New Rectangle(0, If(_positionTop, 0, ClientSize.Height - h), ClientSize.Width, h)
        End Function

        ''' <summary>The page area: inside a one-pixel frame, beside the title strip.</summary>
        Private Function PageBounds() As Rectangle
            Dim h As Integer = StripHeight
            Dim r As New Rectangle(1, If(_positionTop, h, 0) + 1, ClientSize.Width - 2, ClientSize.Height - h - 2)
            Return Rectangle.FromLTRB(r.Left + _left, r.Top + _top, r.Right - _right, r.Bottom - _bottom)
        End Function

        Private Function TitleBounds() As List(Of Rectangle)
            Dim list As New List(Of Rectangle)
            Dim strip As Rectangle = StripBounds()
            Dim x As Integer = 2
            Using g As Graphics = CreateGraphics()
                For i As Integer = 0 To TabPages.Count - 1
                    Dim p As TabPage = TabPages(i)
                    Dim w As Integer = CInt(g.MeasureString(p.Title, TitleFont(p)).Width) + 12
                    If p.Image IsNot Nothing Then w += 20
                    list.Add(New Rectangle(x, strip.Top + If(_positionTop, 2, 0), w, strip.Height - 2))
                    x += w
                Next
            End Using
            Return list
        End Function

        Private Function TitleFont(ByVal p As TabPage) As Font
            Return If(_bold AndAlso p Is _selected, New Font(Font, FontStyle.Bold), Font)
        End Function

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _selected IsNot Nothing Then _selected.Bounds = PageBounds()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim frame As Rectangle = PageBounds()
            g.DrawRectangle(SystemPens.ControlDark, frame.X - 1, frame.Y - 1, frame.Width + 1, frame.Height + 1)
            If Not TabsShown Then Exit Sub
            Dim titles As List(Of Rectangle) = TitleBounds()
            For i As Integer = 0 To TabPages.Count - 1
                Dim p As TabPage = TabPages(i)
                Dim r As Rectangle = titles(i)
                Using back As New SolidBrush(If(p Is _selected, SystemColors.Window, SystemColors.Control))
                    g.FillRectangle(back, r)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, r)
                Dim textLeft As Integer = r.X + 6
                If p.Image IsNot Nothing Then
                    g.DrawImage(p.Image, r.X + 4, r.Y + (r.Height - 16) \ 2, 16, 16)
                    textLeft += 20
                End If
                TextRenderer.DrawText(g, p.Title, TitleFont(p), New Rectangle(textLeft, r.Y, r.Right - textLeft, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not TabsShown OrElse e.Button <> MouseButtons.Left Then Exit Sub
            Dim titles As List(Of Rectangle) = TitleBounds()
            For i As Integer = 0 To titles.Count - 1
                If titles(i).Contains(e.Location) Then SelectedTab = TabPages(i) : Exit For
            Next
        End Sub
    End Class

    Public Class TabGroupLeaf
        Friend ReadOnly TabControl As New TabControl With {.HideTabsMode = HideTabsModes.HideAlways}

        Public ReadOnly Property TabPages As TabPageCollection
            Get
                Return TabControl.TabPages
            End Get
        End Property

        ''' <summary>Its share of the room left over the leaves' minimum sizes.</summary>
        Public Property Space As Integer = 100
        Public Property MinimumSize As Size
        Public Property ResizeBarLock As Boolean
    End Class

    Public Class TabGroupSequence
        Private ReadOnly _owner As TabbedGroups
        Friend ReadOnly Leaves As New List(Of TabGroupLeaf)

        Friend Sub New(ByVal owner As TabbedGroups)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As TabGroupLeaf
            Get
                Return Leaves(index)
            End Get
        End Property

        Public Function AddNewLeaf() As TabGroupLeaf
            Dim leaf As New TabGroupLeaf
            Leaves.Add(leaf)
            _owner.Controls.Add(leaf.TabControl)
            _owner.LeafCreated(leaf)
            Return leaf
        End Function

        ''' <summary>Removes every leaf; the sequence then starts again with one empty leaf.</summary>
        Public Sub Clear()
            For Each leaf As TabGroupLeaf In Leaves
                _owner.Controls.Remove(leaf.TabControl)
            Next
            Leaves.Clear()
            AddNewLeaf()
        End Sub

        Public Sub Reposition()
            _owner.PerformLayout()
        End Sub
    End Class

    Public Class TabbedGroups
        Inherits Control

        Private _direction As LayoutDirection

        Public Event TabControlCreated(ByVal tg As TabbedGroups, ByVal tc As TabControl)

        Public Sub New()
            RootSequence = New TabGroupSequence(Me)
            RootSequence.AddNewLeaf()
        End Sub

        Public ReadOnly Property RootSequence As TabGroupSequence
        ''' <summary>The width of the bars between leaves; leaves are not resized by hand here.</summary>
        Public Property ResizeBarVector As Integer

        Public Property RootDirection As LayoutDirection
            Get
                Return _direction
            End Get
            Set(ByVal value As LayoutDirection)
                _direction = value
                PerformLayout()
            End Set
        End Property

        Public ReadOnly Property FirstLeaf As TabGroupLeaf
            Get
                Return If(RootSequence.Leaves.Count = 0, Nothing, RootSequence.Leaves(0))
            End Get
        End Property

        Public ReadOnly Property LastLeaf As TabGroupLeaf
            Get
                Return If(RootSequence.Leaves.Count = 0, Nothing, RootSequence.Leaves(RootSequence.Leaves.Count - 1))
            End Get
        End Property

        Public Function NextLeaf(ByVal leaf As TabGroupLeaf) As TabGroupLeaf
            Dim i As Integer = RootSequence.Leaves.IndexOf(leaf)
            If i < 0 OrElse i + 1 >= RootSequence.Leaves.Count Then Return Nothing
            Return RootSequence.Leaves(i + 1)
        End Function

        Friend Sub LeafCreated(ByVal leaf As TabGroupLeaf)
            RaiseEvent TabControlCreated(Me, leaf.TabControl)
            PerformLayout()
        End Sub

        ''' <summary>Each leaf gets its minimum size along the direction, plus a share of what is
        ''' left in proportion to its Space (equal shares when every Space is 0); the last leaf
        ''' takes what remains.</summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim leaves As List(Of TabGroupLeaf) = RootSequence.Leaves
            If leaves.Count = 0 Then Exit Sub
            Dim vertical As Boolean = (_direction = LayoutDirection.Vertical)
            Dim total As Integer = If(vertical, ClientSize.Height, ClientSize.Width)
            Dim minSum, spaceSum As Integer
            For Each leaf As TabGroupLeaf In leaves
                minSum += If(vertical, leaf.MinimumSize.Height, leaf.MinimumSize.Width)
                spaceSum += leaf.Space
            Next
            Dim extra As Integer = Math.Max(0, total - minSum)
            Dim pos As Integer = 0
            For i As Integer = 0 To leaves.Count - 1
                Dim leaf As TabGroupLeaf = leaves(i)
                Dim size As Integer = If(vertical, leaf.MinimumSize.Height, leaf.MinimumSize.Width)
                size += If(spaceSum > 0, CInt(CLng(extra) * leaf.Space \ spaceSum), extra \ leaves.Count)
                If i = leaves.Count - 1 Then size = Math.Max(0, total - pos)
                leaf.TabControl.Bounds = If(vertical, New Rectangle(0, pos, ClientSize.Width, size), New Rectangle(pos, 0, size, ClientSize.Height))
                pos += size
            Next
        End Sub
    End Class

End Namespace
