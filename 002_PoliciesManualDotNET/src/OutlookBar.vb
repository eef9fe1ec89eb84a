''' <summary>
''' One group of the sidebar: a title bar over a white panel of buttons, each an image button with
''' its caption in a RichTextBox beside it (captions may hold line breaks). The title bar carries
''' the group's name in its Tag, and each button its command key in its Tag, which is how MainForm
''' tells groups and buttons apart. A click on the title raises titleClick with the TitleBar as
''' sender, a click on a button or its caption raises buttonClick with the ButtonWithStyle as
''' sender, a click on the empty panel raises panelClick, and the mouse wheel over the bar raises
''' mouseWheel with the MouseEventArgs; MainForm scrolls the open bar through MouseWheelScroll.
''' VScrollBar1 appears when the buttons do not fit.
''' </summary>
Public Class OutlookBar
    Private Const RowHeight As Integer = 44
    Private _buttons As New List(Of Crownwood.DotNetMagic.Controls.ButtonWithStyle)
    Private _captions As New List(Of RichTextBox)
    Private _buttonClick, _mouseWheel As EventHandler

    ''' <summary>
    ''' The title reads preText, title and postText run together.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal preText As String, ByVal title As String, ByVal postText As String, ByVal arrowButton As Crownwood.DotNetMagic.Controls.ArrowButton, _
                   ByVal titleClick As EventHandler, ByVal buttonClick As EventHandler, ByVal panelClick As EventHandler, ByVal mouseWheel As EventHandler)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Name = name
        TitleBar.Tag = name
        TitleBar.Text = preText & title & postText
        TitleBar.ForeColor = Me.ForeColor
        _buttonClick = buttonClick
        _mouseWheel = mouseWheel
        AddHandler TitleBar.Click, titleClick
        AddHandler ButtonPanel.Click, panelClick
        AddWheelHandler(Me)
        AddWheelHandler(ButtonPanel)
    End Sub

    ''' <summary>
    ''' The size a collapsed bar keeps: its title bar.
    ''' </summary>
    Public ReadOnly Property MinimumRequestedSize() As Size
        Get
            Return New Size(0, TitleBar.Height)
        End Get
    End Property

    Public ReadOnly Property ArrButtonWithStyle() As Crownwood.DotNetMagic.Controls.ButtonWithStyle()
        Get
            Return _buttons.ToArray
        End Get
    End Property

    ''' <summary>
    ''' The caption boxes, in the same order as ArrButtonWithStyle.
    ''' </summary>
    Public ReadOnly Property ArrButtonRichTextBox() As RichTextBox()
        Get
            Return _captions.ToArray
        End Get
    End Property

    Public Sub AddButton(ByVal tag As String, ByVal caption As String, ByVal image As Image)
        Dim button As New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        button.Tag = tag
        button.Image = image
        button.Size = New Size(40, 40)
        button.BackColor = Color.White
        AddHandler button.Click, _buttonClick

        Dim captionBox As New RichTextBox
        captionBox.Text = caption
        captionBox.ReadOnly = True
        captionBox.BorderStyle = BorderStyle.None
        captionBox.ScrollBars = RichTextBoxScrollBars.None
        captionBox.BackColor = Color.White
        captionBox.ForeColor = Me.ForeColor
        captionBox.Cursor = Cursors.Hand
        captionBox.TabStop = False
        captionBox.Height = RowHeight - 8
        ' The caption stands for its button.
        AddHandler captionBox.Click, Sub(s As Object, e As EventArgs) button.PerformClick()

        ' The caption lights up while the mouse is over the button or the caption; MainForm turns
        ' every caption white again when a button is chosen.
        AddHandler button.MouseEnter, Sub(s As Object, e As EventArgs) captionBox.BackColor = Color.FromArgb(255, 231, 162)
        AddHandler captionBox.MouseEnter, Sub(s As Object, e As EventArgs) captionBox.BackColor = Color.FromArgb(255, 231, 162)
        AddHandler button.MouseLeave, Sub(s As Object, e As EventArgs) captionBox.BackColor = Color.White
        AddHandler captionBox.MouseLeave, Sub(s As Object, e As EventArgs) captionBox.BackColor = Color.White
        AddWheelHandler(button)
        AddWheelHandler(captionBox)

        _buttons.Add(button)
        _captions.Add(captionBox)
        ButtonPanel.Controls.Add(button)
        ButtonPanel.Controls.Add(captionBox)
        LayoutButtons()
    End Sub

    ''' <summary>
    ''' Scrolls the buttons one row: -1 moves them up (shows later buttons), +1 down.
    ''' </summary>
    Public Sub MouseWheelScroll(ByVal direction As Integer)
        Dim newValue As Integer = VScrollBar1.Value - direction * VScrollBar1.SmallChange
        newValue = Math.Min(newValue, VScrollBar1.Maximum - VScrollBar1.LargeChange + 1)
        ' ValueChanged moves the rows.
        VScrollBar1.Value = Math.Max(VScrollBar1.Minimum, newValue)
    End Sub

    Private Sub AddWheelHandler(ByVal ctl As Control)
        AddHandler ctl.MouseWheel, Sub(s As Object, e As MouseEventArgs) _mouseWheel(s, e)
    End Sub

    ''' <summary>
    ''' Shows the scroll bar only while the rows are taller than the panel, and places each row at
    ''' its scrolled position.
    ''' </summary>
    Private Sub LayoutButtons()
        Dim contentHeight As Integer = _buttons.Count * RowHeight + 4
        Dim panelHeight As Integer = ButtonPanel.ClientSize.Height
        If panelHeight > 0 AndAlso contentHeight > panelHeight Then
            VScrollBar1.Minimum = 0
            VScrollBar1.Maximum = contentHeight - 1
            VScrollBar1.LargeChange = panelHeight
            VScrollBar1.SmallChange = RowHeight
            If VScrollBar1.Value > contentHeight - panelHeight Then VScrollBar1.Value = contentHeight - panelHeight
            VScrollBar1.Visible = True
        Else
            VScrollBar1.Value = 0
            VScrollBar1.Visible = False
        End If

        Dim offset As Integer = If(VScrollBar1.Visible, VScrollBar1.Value, 0)
        For i As Integer = 0 To _buttons.Count - 1
            Dim top As Integer = 4 + i * RowHeight - offset
            _buttons(i).Location = New Point(6, top)
            _captions(i).Location = New Point(52, top + 4)
            _captions(i).Width = Math.Max(10, ButtonPanel.ClientSize.Width - 56)
        Next
    End Sub

    Private Sub ButtonPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPanel.Resize
        LayoutButtons()
    End Sub

    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        LayoutButtons()
    End Sub

End Class
