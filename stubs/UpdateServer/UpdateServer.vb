' Stand-in for the maker's online update server, which 002's clsOnlineUpdateClient asks whether an
' update exists (ProductUpdate/Update.asp) and from which ClientUpdater.exe fetches the update file
' (ProductUpdate/FileUpdates/<assembly>_<version>.msi). It answers over HTTP on 127.0.0.1 from its
' own data file, UpdateServer.xml beside the exe (see the comment in it).
' Usage: UpdateServer.exe [port, default 8732] [data file, default UpdateServer.xml beside the exe]
Module Program
    Private _dataFile As String

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8732)
        _dataFile = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.xml")))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Update server stand-in on http://127.0.0.1:" & port & "/ProductUpdate/, data in " & _dataFile)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim reqPath As String = ctx.Request.Url.AbsolutePath
        Dim bytes() As Byte = Nothing
        If reqPath.EndsWith("/Update.asp", StringComparison.OrdinalIgnoreCase) Then
            Dim q As System.Collections.Specialized.NameValueCollection = ctx.Request.QueryString
            ' The client sends "&" in the title as "*".
            Dim found As Boolean = NewerUpdate(Function(u) u.GetAttribute("product") = ("" & q("ProdTitle")).Replace("*", "&") AndAlso u.GetAttribute("edition") = q("VersionCode"), q("AssemVersion")) IsNot Nothing
            bytes = System.Text.Encoding.ASCII.GetBytes(If(found, "YES", "NO"))
            Console.WriteLine("Update.asp " & ctx.Request.Url.Query & " -> " & If(found, "YES", "NO"))
        ElseIf reqPath.IndexOf("/FileUpdates/", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso reqPath.EndsWith(".msi", StringComparison.OrdinalIgnoreCase) Then
            ' <assembly>_<version it updates from>.msi
            Dim name As String = Path.GetFileNameWithoutExtension(Uri.UnescapeDataString(reqPath))
            Dim cut As Integer = name.LastIndexOf("_")
            If cut > 0 Then
                Dim u As XmlElement = NewerUpdate(Function(e) e.GetAttribute("assembly") = name.Substring(0, cut), name.Substring(cut + 1))
                If u IsNot Nothing Then bytes = File.ReadAllBytes(Path.Combine(Path.GetDirectoryName(_dataFile), u.GetAttribute("file")))
            End If
            Console.WriteLine(reqPath & " -> " & If(bytes Is Nothing, "not found", bytes.Length & " bytes"))
        End If
        If bytes Is Nothing Then
            ctx.Response.StatusCode = 404
            bytes = System.Text.Encoding.ASCII.GetBytes("Not found")
        End If
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>The first update that matches and is newer than version, or Nothing.</summary>
    Private Function NewerUpdate(ByVal matches As Func(Of XmlElement, Boolean), ByVal version As String) As XmlElement
        Dim current As Version = Nothing
        If Not System.Version.TryParse("" & version, current) Then Return Nothing
        Dim doc As New XmlDocument
        doc.Load(_dataFile)
        For Each u As XmlElement In doc.SelectNodes("/updates/update")
            If matches(u) AndAlso New Version(u.GetAttribute("version")) > current Then Return u
        Next
        Return Nothing
    End Function
End Module
