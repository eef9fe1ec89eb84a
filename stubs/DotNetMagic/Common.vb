' Stand-in for the Crownwood.DotNetMagic library: the shared style enums (Common) and the form base
' class (Forms). A DotNetMagicForm is a plain Windows Forms Form; its Style is kept as set.

Namespace Crownwood.DotNetMagic.Common

    Public Enum VisualStyle
        ThemedCommand
        Office2007Blue
    End Enum

    Public Enum ButtonStyle
        Command
    End Enum

End Namespace

Namespace Crownwood.DotNetMagic.Forms

    Public Class DotNetMagicForm
        Inherits Form

        Public Property Style As Crownwood.DotNetMagic.Common.VisualStyle
    End Class

End Namespace
