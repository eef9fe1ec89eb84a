' Stand-in for the editor control's IDocFormWin type: only the character style that 002 names, at
' the bit that the Tern stand-in's SetTerCharStyle takes as bold.
Public Interface IDocFormWin
    Enum ECharStyle
        ecsBold = 2
    End Enum
End Interface
