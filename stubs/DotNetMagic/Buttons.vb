' Stand-in for the Crownwood.DotNetMagic library, button part: ButtonWithStyle is a push button that
' stays drawn pressed while Pushed is True (a check box drawn as a button, which the user's click
' does not toggle) and raises Click; TitleBar is a caption label that can act as a button.

Imports Crownwood.DotNetMagic.Common

Namespace Crownwood.DotNetMagic.Controls

    Public Enum ActAsButton
        WholeControl
    End Enum

    Public Enum ArrowButton
        None
    End Enum

    Public Class ButtonWithStyle
        Inherits CheckBox

        Public Sub New()
            Appearance = System.Windows.Forms.Appearance.Button
            AutoCheck = False
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        Public Property ButtonStyle As ButtonStyle
        Public Property Style As VisualStyle

        Public Property Pushed As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        Public Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    Public Class TitleBar
        Inherits Label

        Private _actAsButton As ActAsButton

        Public Sub New()
            TextAlign = ContentAlignment.MiddleLeft
            ActAsButton = ActAsButton.WholeControl
        End Sub

        ''' <summary>WholeControl: the whole bar takes clicks, with a hand cursor.</summary>
        Public Property ActAsButton As ActAsButton
            Get
                Return _actAsButton
            End Get
            Set(ByVal value As ActAsButton)
                _actAsButton = value
                Cursor = If(value = ActAsButton.WholeControl, Cursors.Hand, Cursors.Default)
            End Set
        End Property
    End Class

End Namespace
