' Stand-in for the maker's Translator\AutoTranslator.exe, which 002 runs when it creates a
' handbook: "/check" asks whether the database needs its wording updated (exit code 1) or not
' (exit code 0). This stand-in holds no wording to update, so it answers 0 and, when asked to
' update, does nothing; either way it exits at once.
Module Program
    Function Main(ByVal args() As String) As Integer
        Return 0
    End Function
End Module
