' Stand-in for the SubSystems.TE Tern control: the structures of its tc class.
Namespace SubSystems.TE
    Public Class tc
        Public Structure StrTerField
            Public CurLine, CurCol, TotalLines, TotalPages, LinkStyle As Integer
            Public LinkColor As Color
            Public LinkDblClick As Boolean
        End Structure
        Public Structure StrHyperlink
            Public code As String
            Public used As Boolean
        End Structure
    End Class
End Namespace
