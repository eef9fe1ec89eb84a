' Stand-in for the Crownwood.DotNetMagic library, tree part: TreeControl is a Windows Forms TreeView
' whose nodes are Node objects (a TreeNode with Key, Image, Selectable and check settings). It adds
' multiple selection (Ctrl+click, drawn in the highlight colours), per-node images taken into an
' ImageList of its own, check boxes per CheckStates, label editing, and raises the library's events:
' AfterSelect, AfterCheck, AfterLabelEdit (with Cancel), NodeDrag when a node is dragged,
' NodeDragEnter when a drag enters another node and NodeDragDrop on a drop.

Namespace Crownwood.DotNetMagic.Controls

    Public Enum CheckState
        Unchecked = 0
        Checked = 1
        Indeterminate = 2
    End Enum

    ''' <summary>Whether the tree shows check boxes: None shows none, any other value does.</summary>
    Public Enum CheckStates
        None = 0
        CheckBox = 1
        TwoStateCheck = 2
        NormalCheck = 3
        Combo = 4
    End Enum

    ''' <summary>A node with None cannot be checked by the user; Inherit follows the tree.</summary>
    Public Enum NodeCheckStates
        None = 0
        Inherit = 1
    End Enum

    ''' <summary>Single, SingleNoBubble, Node, ColumnsFullRow and BorderColors select one node;
    ''' Default, Multiple, MultiNoCascade and MultiSelect let Ctrl+click select several.</summary>
    Public Enum SelectMode
        [Default]
        [Single]
        Multiple
        MultiNoCascade
        MultiSelect
        SingleNoBubble
        Node
        ColumnsFullRow
        BorderColors
    End Enum

    Public Enum TreeBorderStyle
        None = 0
        Solid = 1
        FixedSingle = 2
    End Enum

    ''' <summary>Everywhere draws the lines between nodes; the other values hide them.</summary>
    Public Enum LineBoxVisibility
        Everywhere
        Nowhere
        None
        [False]
        Hide
    End Enum

    ''' <summary>The three low bits are flags (7 sets all three); the rest name looks.</summary>
    Public Enum TreeControlStyles
        FullRowSelect = 1
        ShowLines = 2
        ShowRoot = 4
        Standard = 8
        StandardThemed = 16
        Office2007 = 32
        OfficeXP = 64
        VisualStudio2005 = 128
    End Enum

    Public Enum Indicators
        None
    End Enum

    Public Enum ScrollVisibility
        Hide
    End Enum

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(ByVal node As Node)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As Node
    End Class

    Public Class LabelEditEventArgs
        Inherits EventArgs
        Public Sub New(ByVal node As Node, ByVal label As String)
            Me.Node = node
            Me.Label = label
        End Sub
        Public ReadOnly Property Node As Node
        Public ReadOnly Property Label As String
        Public Property Cancel As Boolean
    End Class

    Public Class StartDragEventArgs
        Inherits EventArgs
        Public Sub New(ByVal node As Node)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As Node
    End Class

    ''' <summary>The child nodes of a tree or of a node.</summary>
    Public Class NodeCollection
        Implements IEnumerable

        Private ReadOnly _nodes As TreeNodeCollection

        Friend Sub New(ByVal nodes As TreeNodeCollection)
            _nodes = nodes
        End Sub

        Public Function Add(ByVal node As Node) As Integer
            Dim i As Integer = _nodes.Add(node)
            Dim tree As TreeControl = TryCast(node.TreeView, TreeControl)
            If tree IsNot Nothing Then tree.TakeImages(node)
            Return i
        End Function

        Public Sub Clear()
            _nodes.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Node
            Get
                Return CType(_nodes(index), Node)
            End Get
        End Property

        Public Function GetFirstNode() As Node
            If _nodes.Count = 0 Then Return Nothing
            Return CType(_nodes(0), Node)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _nodes.GetEnumerator()
        End Function
    End Class

    Public Class Node
        Inherits TreeNode

        Private _image As Image
        Private _nodes As NodeCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Property Key As String
        Public Property Selectable As Boolean = True
        Public Property CheckStates As NodeCheckStates = NodeCheckStates.Inherit

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                If _nodes Is Nothing Then _nodes = New NodeCollection(MyBase.Nodes)
                Return _nodes
            End Get
        End Property

        Public Shadows ReadOnly Property Parent As Node
            Get
                Return TryCast(MyBase.Parent, Node)
            End Get
        End Property

        Public Shadows ReadOnly Property NextNode As Node
            Get
                Return TryCast(MyBase.NextNode, Node)
            End Get
        End Property

        Public ReadOnly Property PreviousNode As Node
            Get
                Return TryCast(PrevNode, Node)
            End Get
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
                Dim tree As TreeControl = TryCast(TreeView, TreeControl)
                If tree IsNot Nothing Then tree.TakeImages(Me)
            End Set
        End Property

        ''' <summary>The node's own font, else the tree's, so New Font(node.NodeFont, style) works.</summary>
        Public Shadows Property NodeFont As Font
            Get
                If MyBase.NodeFont IsNot Nothing Then Return MyBase.NodeFont
                If TreeView IsNot Nothing Then Return TreeView.Font
                Return Control.DefaultFont
            End Get
            Set(ByVal value As Font)
                MyBase.NodeFont = value
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return If(Checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(ByVal value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(ByVal value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        ''' <summary>Selects this node as setting the tree's SelectedNode to it does.</summary>
        Public Sub [Select]()
            Dim tree As TreeControl = TryCast(TreeView, TreeControl)
            If tree IsNot Nothing Then tree.SelectedNode = Me
        End Sub

        Public Sub Deselect()
            Dim tree As TreeControl = TryCast(TreeView, TreeControl)
            If tree IsNot Nothing Then tree.DeselectNode(Me)
        End Sub

        ''' <summary>Starts editing the label in place, when the tree allows label editing.</summary>
        Public Shadows Sub BeginEdit()
            Dim tree As TreeControl = TryCast(TreeView, TreeControl)
            If tree Is Nothing OrElse Not tree.LabelEdit Then Exit Sub
            tree.AllowEdit(True)
            MyBase.BeginEdit()
        End Sub
    End Class

    Public Class TreeControl
        Inherits TreeView

        Private ReadOnly _selected As New List(Of Node)
        Private _nodes As NodeCollection
        Private _byCode As Boolean
        Private _selectRaised As Boolean
        Private _lastRaised As Node
        Private _closedSelection As Node
        Private _gettingFocus As Boolean
        Private _dragNode As Node
        Private _labelEdit As Boolean = True
        Private _autoEdit As Boolean = True
        Private _checkStates As CheckStates
        Private _borderStyle As TreeBorderStyle = TreeBorderStyle.FixedSingle
        Private _lineVisibility As LineBoxVisibility
        Private _images As ImageList
        Private ReadOnly _imageKeys As New Dictionary(Of String, Integer)

        Public Shadows Event AfterSelect(ByVal tc As TreeControl, ByVal e As NodeEventArgs)
        Public Shadows Event AfterCheck(ByVal tc As TreeControl, ByVal e As NodeEventArgs)
        Public Shadows Event AfterLabelEdit(ByVal tc As TreeControl, ByVal e As LabelEditEventArgs)
        Public Event NodeDrag(ByVal tc As TreeControl, ByVal e As StartDragEventArgs)
        Public Event NodeDragEnter(ByVal tc As TreeControl, ByVal n As Node, ByVal e As DragEventArgs)
        Public Event NodeDragDrop(ByVal tc As TreeControl, ByVal n As Node, ByVal e As DragEventArgs)

        Public Sub New()
            HideSelection = False
            MyBase.LabelEdit = True
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub

        ' Settings of the library's look that Windows Forms has no use for; they are kept as set.
        Public Property FocusNode As Node
        Public Property HotBackColor As Color
        Public Property HotForeColor As Color
        Public Property SelectedNoFocusBackColor As Color
        Public Property IgnoreEnsureDisplayedH As Boolean
        Public Property GroupAutoCollapse As Boolean
        Public Property AutoCollapse As Boolean
        Public Property Indicators As Indicators
        Public Property HorizontalScrollbar As ScrollVisibility

        Public Property SelectMode As SelectMode
        ''' <summary>False: the user selects no node (check boxes still work).</summary>
        Public Property NodesSelectable As Boolean = True
        ''' <summary>True: Ctrl+click adds only nodes with the same parent as those selected.</summary>
        Public Property SelectSameLevel As Boolean

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                If _nodes Is Nothing Then _nodes = New NodeCollection(MyBase.Nodes)
                Return _nodes
            End Get
        End Property

        Public Function GetFirstNode() As Node
            Return Nodes.GetFirstNode()
        End Function

        ''' <summary>Expands the top-level nodes.</summary>
        Public Sub Expand()
            For Each n As TreeNode In MyBase.Nodes
                n.Expand()
            Next
        End Sub

        Public Property CheckStates As CheckStates
            Get
                Return _checkStates
            End Get
            Set(ByVal value As CheckStates)
                _checkStates = value
                CheckBoxes = (value <> CheckStates.None)
            End Set
        End Property

        Public Shadows Property BorderStyle As TreeBorderStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As TreeBorderStyle)
                _borderStyle = value
                MyBase.BorderStyle = If(value = TreeBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property LineVisibility As LineBoxVisibility
            Get
                Return _lineVisibility
            End Get
            Set(ByVal value As LineBoxVisibility)
                _lineVisibility = value
                ShowLines = (value = LineBoxVisibility.Everywhere)
            End Set
        End Property

        Public Sub SetTreeControlStyle(ByVal style As TreeControlStyles)
            If (style And 7) = 0 Then Exit Sub
            FullRowSelect = (style And TreeControlStyles.FullRowSelect) <> 0
            ShowLines = (style And TreeControlStyles.ShowLines) <> 0
            ShowRootLines = (style And TreeControlStyles.ShowRoot) <> 0
        End Sub

        ''' <summary>Whether labels may be edited at all (BeginEdit needs it).</summary>
        Public Shadows Property LabelEdit As Boolean
            Get
                Return _labelEdit
            End Get
            Set(ByVal value As Boolean)
                _labelEdit = value
                AllowEdit(False)
            End Set
        End Property

        ''' <summary>Whether a click on the selected node starts editing its label by itself.</summary>
        Public Property AutoEdit As Boolean
            Get
                Return _autoEdit
            End Get
            Set(ByVal value As Boolean)
                _autoEdit = value
                AllowEdit(False)
            End Set
        End Property

        Friend Sub AllowEdit(ByVal forBeginEdit As Boolean)
            MyBase.LabelEdit = _labelEdit AndAlso (_autoEdit OrElse forBeginEdit)
        End Sub

#Region " Selection "

        Private ReadOnly Property MultiSelect As Boolean
            Get
                Select Case SelectMode
                    Case SelectMode.Default, SelectMode.Multiple, SelectMode.MultiNoCascade, SelectMode.MultiSelect
                        Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The focused selected node. Setting it to a node that is not selected makes it the only
        ''' selected node; to one already among the selected nodes, the focused one, keeping the others.
        ''' </summary>
        Public Shadows Property SelectedNode As Node
            Get
                ' Mono's TreeView forgets its selection when its window goes (a dialog closed): the
                ' node selected then stays selected.
                If MyBase.SelectedNode Is Nothing AndAlso Not IsHandleCreated AndAlso _closedSelection IsNot Nothing _
                    AndAlso _closedSelection.TreeView Is Me Then Return _closedSelection
                Return TryCast(MyBase.SelectedNode, Node)
            End Get
            Set(ByVal value As Node)
                If value IsNot Nothing AndAlso value Is MyBase.SelectedNode Then Exit Property
                _closedSelection = Nothing
                If value IsNot Nothing AndAlso _selected.Contains(value) Then
                    If MyBase.SelectedNode IsNot Nothing Then Highlight(CType(MyBase.SelectedNode, Node), True)
                Else
                    SetSelection(value)
                End If
                _byCode = True
                _selectRaised = False
                Try
                    MyBase.SelectedNode = value
                Finally
                    _byCode = False
                End Try
                ' A TreeView without a window yet (say on a hidden tab page) raises nothing.
                If Not _selectRaised AndAlso value IsNot Nothing AndAlso MyBase.SelectedNode Is value Then
                    _lastRaised = value
                    RaiseEvent AfterSelect(Me, New NodeEventArgs(value))
                End If
            End Set
        End Property

        ''' <summary>Every selected node still in this tree, in the order they were selected.</summary>
        Public ReadOnly Property SelectedNodes As List(Of Node)
            Get
                _selected.RemoveAll(Function(n) n.TreeView IsNot Me)
                Return New List(Of Node)(_selected)
            End Get
        End Property

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return SelectedNodes.Count
            End Get
        End Property

        Public Sub ClearSelection()
            SetSelection(Nothing)
            _byCode = True
            Try
                MyBase.SelectedNode = Nothing
            Finally
                _byCode = False
            End Try
        End Sub

        Friend Sub DeselectNode(ByVal n As Node)
            Highlight(n, False)
            _selected.Remove(n)
            If n Is MyBase.SelectedNode Then
                _byCode = True
                Try
                    MyBase.SelectedNode = Nothing
                Finally
                    _byCode = False
                End Try
            End If
        End Sub

        Private Sub SetSelection(ByVal n As Node)
            For Each s As Node In _selected
                Highlight(s, False)
            Next
            _selected.Clear()
            If n IsNot Nothing Then _selected.Add(n)
        End Sub

        ''' <summary>Nodes selected besides the focused one are drawn in the highlight colours.</summary>
        Private Sub Highlight(ByVal n As Node, ByVal selected As Boolean)
            n.BackColor = If(selected, SystemColors.Highlight, Color.Empty)
            n.ForeColor = If(selected, SystemColors.HighlightText, Color.Empty)
        End Sub

        Protected Overrides Sub OnBeforeSelect(ByVal e As TreeViewCancelEventArgs)
            MyBase.OnBeforeSelect(e)
            If _byCode OrElse e.Cancel Then Exit Sub
            ' The TreeView's own choice of a first node when it gets the focus is refused.
            If _gettingFocus AndAlso e.Action = TreeViewAction.Unknown Then e.Cancel = True : Exit Sub
            Dim n As Node = TryCast(e.Node, Node)
            If n Is Nothing OrElse Not NodesSelectable OrElse Not n.Selectable Then e.Cancel = True : Exit Sub
            If MultiSelect AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then
                If _selected.Contains(n) Then
                    ' Ctrl+click on a selected node takes it out of the selection.
                    If _selected.Count > 1 Then
                        _selected.Remove(n)
                        Highlight(n, False)
                        e.Cancel = True
                    End If
                    Exit Sub
                End If
                If SelectSameLevel AndAlso _selected.Count > 0 AndAlso _selected(0).Parent IsNot n.Parent Then
                    SetSelection(n)
                Else
                    If MyBase.SelectedNode IsNot Nothing Then Highlight(CType(MyBase.SelectedNode, Node), True)
                    _selected.Add(n)
                End If
            ElseIf _selected.Contains(n) AndAlso _selected.Count > 1 Then
                ' A press on one of several selected nodes may start dragging them all: the
                ' selection narrows to this node only when the click ends (OnNodeMouseClick).
                If MyBase.SelectedNode IsNot Nothing Then Highlight(CType(MyBase.SelectedNode, Node), True)
            Else
                SetSelection(n)
            End If
        End Sub

        Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
            _closedSelection = SelectedNode
            MyBase.OnHandleDestroyed(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            _gettingFocus = True
            Try
                MyBase.OnGotFocus(e)
            Finally
                _gettingFocus = False
            End Try
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            _selectRaised = True
            Dim n As Node = TryCast(e.Node, Node)
            If n IsNot Nothing Then Highlight(n, False)
            ' The TreeView selects its node again when its window is made: that is no new selection.
            If Not _byCode AndAlso e.Action = TreeViewAction.Unknown AndAlso n Is _lastRaised Then Exit Sub
            _lastRaised = n
            RaiseEvent AfterSelect(Me, New NodeEventArgs(n))
        End Sub

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            Dim n As Node = TryCast(e.Node, Node)
            If e.Button <> MouseButtons.Left OrElse n Is Nothing OrElse Not n.Bounds.Contains(e.Location) Then Exit Sub
            If MultiSelect AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then Exit Sub
            ' A plain click, ended without a drag, on one of several selected nodes.
            If n.Selectable AndAlso NodesSelectable AndAlso _selected.Count > 1 AndAlso _selected.Contains(n) Then SetSelection(n)
        End Sub

#End Region

#Region " Check boxes, labels, images "

        Protected Overrides Sub OnBeforeCheck(ByVal e As TreeViewCancelEventArgs)
            MyBase.OnBeforeCheck(e)
            Dim n As Node = TryCast(e.Node, Node)
            If e.Action <> TreeViewAction.Unknown AndAlso n IsNot Nothing AndAlso n.CheckStates = NodeCheckStates.None Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            RaiseEvent AfterCheck(Me, New NodeEventArgs(TryCast(e.Node, Node)))
        End Sub

        Protected Overrides Sub OnAfterLabelEdit(ByVal e As NodeLabelEditEventArgs)
            MyBase.OnAfterLabelEdit(e)
            AllowEdit(False)
            ' Nothing is raised when the edit ended without a new label.
            If e.Label Is Nothing Then Exit Sub
            Dim args As New LabelEditEventArgs(TryCast(e.Node, Node), e.Label)
            RaiseEvent AfterLabelEdit(Me, args)
            If args.Cancel Then e.CancelEdit = True
        End Sub

        ''' <summary>Puts the images of a node and its subtree in the tree's ImageList. Equal
        ''' pictures share one entry; index 0 is blank, for nodes without a picture.</summary>
        Friend Sub TakeImages(ByVal n As Node)
            If n.Image IsNot Nothing Then
                If _images Is Nothing Then
                    _images = New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
                    _images.Images.Add(New Bitmap(16, 16))
                    ImageList = _images
                End If
                Dim key As String = ImageKey(n.Image)
                Dim index As Integer
                If Not _imageKeys.TryGetValue(key, index) Then
                    index = _images.Images.Count
                    _images.Images.Add(n.Image)
                    _imageKeys.Add(key, index)
                End If
                n.ImageIndex = index
                n.SelectedImageIndex = index
            Else
                n.ImageIndex = 0
                n.SelectedImageIndex = 0
            End If
            For Each c As Node In n.Nodes
                TakeImages(c)
            Next
        End Sub

        Private Shared Function ImageKey(ByVal img As Image) As String
            Dim sb As New System.Text.StringBuilder(img.Width & "x" & img.Height & ":")
            Using bmp As New Bitmap(img, 16, 16)
                For y As Integer = 0 To 15
                    For x As Integer = 0 To 15
                        sb.Append(bmp.GetPixel(x, y).ToArgb().ToString("x")).Append(","c)
                    Next
                Next
            End Using
            Return sb.ToString()
        End Function

#End Region

#Region " Drag and drop "

        Protected Overrides Sub OnItemDrag(ByVal e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            Dim n As Node = TryCast(e.Item, Node)
            If n Is Nothing Then Exit Sub
            RaiseEvent NodeDrag(Me, New StartDragEventArgs(n))
            DoDragDrop(n, DragDropEffects.Copy Or DragDropEffects.Move)
        End Sub

        Private Function NodeAt(ByVal e As DragEventArgs) As Node
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            Return TryCast(GetNodeAt(p), Node)
        End Function

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            e.Effect = e.AllowedEffect And (DragDropEffects.Copy Or DragDropEffects.Move)
            MyBase.OnDragEnter(e)
            _dragNode = Nothing
            OnDragOver(e)
        End Sub

        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            e.Effect = e.AllowedEffect And (DragDropEffects.Copy Or DragDropEffects.Move)
            MyBase.OnDragOver(e)
            Dim n As Node = NodeAt(e)
            If n IsNot Nothing AndAlso n IsNot _dragNode Then
                _dragNode = n
                RaiseEvent NodeDragEnter(Me, n, e)
            End If
        End Sub

        Protected Overrides Sub OnDragLeave(ByVal e As EventArgs)
            MyBase.OnDragLeave(e)
            _dragNode = Nothing
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            _dragNode = Nothing
            RaiseEvent NodeDragDrop(Me, NodeAt(e), e)
        End Sub

#End Region

    End Class

End Namespace
