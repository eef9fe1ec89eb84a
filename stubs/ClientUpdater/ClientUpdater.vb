' Stand-in for the maker's ClientUpdater.exe, the updater that RestarterPM starts: it waits a
' moment, as an updater at work would, and exits.
Module Program
    Sub Main(ByVal args() As String)
        System.Threading.Thread.Sleep(2000)
    End Sub
End Module
