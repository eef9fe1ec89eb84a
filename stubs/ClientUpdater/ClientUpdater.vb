' Stand-in for the maker's ClientUpdater.exe, the updater that RestarterPM starts with the
' arguments "<special folder> <company> <product>" (underscores for spaces). It reads the
' ClientUpdater.xml that the program wrote in that folder and, when it asks for an update
' (Update = 1), fetches the file at UpdateURL into BasePath, then exits. Installing that file is
' not done here.
Module Program
    Sub Main(ByVal args() As String)
        ' The program that asked for the update ends right after starting RestarterPM; its process
        ' cannot be found by name under Mono, so it is given a moment to go (WaitParentToExit).
        System.Threading.Thread.Sleep(2000)
        Try
            Dim folder As String = Environment.GetFolderPath(CType([Enum].Parse(GetType(Environment.SpecialFolder), args(0)), Environment.SpecialFolder))
            Dim xmlFile As String = System.IO.Path.Combine(System.IO.Path.Combine(System.IO.Path.Combine(folder, args(1).Replace("_", " ")), args(2).Replace("_", " ")), "ClientUpdater.xml")
            Dim settings As New System.Collections.Generic.Dictionary(Of String, String)
            Dim doc As New System.Xml.XmlDocument
            doc.Load(xmlFile)
            For Each add As System.Xml.XmlElement In doc.SelectNodes("/configuration/appSettings/add")
                settings(add.GetAttribute("key")) = add.GetAttribute("value")
            Next
            If settings("Update") <> "1" Then Exit Sub
            Dim url As New Uri(settings("UpdateURL"))
            Dim target As String = System.IO.Path.Combine(settings("BasePath"), System.IO.Path.GetFileName(url.LocalPath))
            Using client As New System.Net.WebClient
                client.DownloadFile(url, target)
            End Using
            Console.WriteLine("Fetched " & url.ToString & " into " & target)
        Catch ex As Exception
            Console.Error.WriteLine("ClientUpdater: " & ex.Message)
            Environment.ExitCode = 1
        End Try
    End Sub
End Module
