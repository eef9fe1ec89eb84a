' Stand-in for the Crownwood.DotNetMagic library, docking part: a DockingManager docks each Content
' (a panel wrapping one control, with an optional caption) against an edge of its host control,
' with a splitter, beside the inner control that fills the rest; contents are shown and hidden.

Imports Crownwood.DotNetMagic.Common

Namespace Crownwood.DotNetMagic.Docking

    Public Enum State
        DockLeft
    End Enum

    Public Class Content
        Friend ReadOnly Panel As New Panel
        Friend ReadOnly Splitter As New Splitter
        Private ReadOnly _caption As New Label
        Private _displaySize As Size

        Friend Sub New(ByVal control As Control, ByVal title As String)
            Me.Control = control
            Me.Title = title
            control.Dock = DockStyle.Fill
            _caption.Text = title
            _caption.Dock = DockStyle.Top
            _caption.Height = _caption.Font.Height + 6
            _caption.TextAlign = ContentAlignment.MiddleLeft
            _caption.BackColor = SystemColors.ActiveCaption
            _caption.ForeColor = SystemColors.ActiveCaptionText
            Panel.Controls.Add(control)
            Panel.Controls.Add(_caption)
            Panel.Visible = False
            Splitter.Visible = False
        End Sub

        Public ReadOnly Property Control As Control
        Public ReadOnly Property Title As String

        ''' <summary>The docked width (left or right) or height (top or bottom).</summary>
        Public Property DisplaySize As Size
            Get
                Return _displaySize
            End Get
            Set(ByVal value As Size)
                _displaySize = value
                If value.Width > 0 Then Panel.Width = value.Width
            End Set
        End Property

        Public Property FloatingSize As Size
        Public Property AutoHideSize As Size
        Public Property CloseButton As Boolean = True

        Public Property CaptionBar As Boolean
            Get
                Return _caption.Visible
            End Get
            Set(ByVal value As Boolean)
                _caption.Visible = value
            End Set
        End Property
    End Class

    Public Class ContentCollection
        Private ReadOnly _list As New List(Of Content)

        Public Function Add(ByVal control As Control, ByVal title As String) As Content
            Dim c As New Content(control, title)
            _list.Add(c)
            Return c
        End Function

        Friend ReadOnly Property Items As List(Of Content)
            Get
                Return _list
            End Get
        End Property
    End Class

    Public Class DockingManager
        Private ReadOnly _host As Control
        Private _inner As Control

        Public Sub New(ByVal host As Control, ByVal style As VisualStyle)
            _host = host
            Me.Style = style
        End Sub

        Public Property Style As VisualStyle
        Public ReadOnly Property Contents As New ContentCollection

        ''' <summary>The control that fills the host beside the docked contents.</summary>
        Public Property InnerControl As Control
            Get
                Return _inner
            End Get
            Set(ByVal value As Control)
                _inner = value
                If value Is Nothing Then Exit Property
                If value.Parent IsNot _host Then _host.Controls.Add(value)
                value.Dock = DockStyle.Fill
                value.BringToFront()
            End Set
        End Property

        ''' <summary>Docks the content against the host's edge; docking runs from the back of the
        ''' z-order, so the panel is put behind its splitter and the inner control in front.</summary>
        Public Sub AddContentWithState(ByVal c As Content, ByVal state As State)
            c.Panel.Dock = DockStyle.Left
            c.Splitter.Dock = DockStyle.Left
            If c.Splitter.Parent IsNot _host Then _host.Controls.Add(c.Splitter)
            If c.Panel.Parent IsNot _host Then _host.Controls.Add(c.Panel)
            c.Splitter.SendToBack()
            c.Panel.SendToBack()
            If _inner IsNot Nothing Then _inner.BringToFront()
            ShowContent(c)
        End Sub

        Public Sub ShowContent(ByVal c As Content)
            If c.Panel.Parent Is Nothing Then AddContentWithState(c, State.DockLeft) : Exit Sub
            c.Panel.Visible = True
            c.Splitter.Visible = True
        End Sub

        Public Sub HideAllContents()
            For Each c As Content In Contents.Items
                c.Panel.Visible = False
                c.Splitter.Visible = False
            Next
        End Sub
    End Class

End Namespace
