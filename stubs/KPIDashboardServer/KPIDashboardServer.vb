' Stand-in for the maker's KPI dashboard web service (kpidashboard.asmx), which 002 reaches through
' its SOAP proxy kpidashboard.KPIDashBoard. It answers, over HTTP on 127.0.0.1, the SOAP 1.1
' requests of the nine web methods that 002 calls, from data of its own: the companies and users in
' KPIDashboardUsers.xml beside the exe, and the categories and documents published to it in the
' data folder it writes (store.xml, docs\<docid>.pdf). Approvals that recipients give on the
' dashboard's web page are kept in approvals.xml there; the web page itself is not rebuilt.
' Usage: KPIDashboardServer.exe [port, default 8731] [data folder, default KPIDashboardData beside the exe]
Imports System.Xml.Serialization

''' <summary>
''' Answers SOAP requests one at a time from a single HttpListener loop. Answer parses each
''' envelope, keeps its body element in _request with a fresh _results list, and Run dispatches on
''' that element's local name to a web method, whose ByRef outputs are appended to _results in
''' order. The method's Boolean is then inserted first, and Envelope writes the response, sending
''' DataSets through XmlSerializer; any exception becomes a soap:Fault with status 500. Arg,
''' ArgDataSet and Result read or write those module fields, so they work only inside that one call.
''' Each method that changes categories or documents calls SaveStore, which rewrites store.xml.
''' </summary>
Module Program
    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Ns As String = "http://www.kpi-service.example/kpidashboard"

    Private _users As XmlDocument
    Private _dataDir As String
    Private _store As DataSet
    Private _request As XmlElement
    Private _results As List(Of KeyValuePair(Of String, Object))

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
        _dataDir = If(args.Length > 1, args(1), Path.Combine(baseDir, "KPIDashboardData"))
        Directory.CreateDirectory(Path.Combine(_dataDir, "docs"))
        _users = New XmlDocument
        _users.Load(Path.Combine(baseDir, "KPIDashboardUsers.xml"))
        LoadStore()

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("KPI dashboard stand-in on http://127.0.0.1:" & port & "/kpidashboard.asmx, data in " & _dataDir)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            End Try
        Loop
    End Sub

#Region " SOAP "

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim method As String = ""
        Dim body() As Byte
        Dim status As Integer = 200
        Try
            If ctx.Request.HttpMethod <> "POST" Then Throw New Exception("Only SOAP requests are answered.")
            Dim doc As New XmlDocument
            doc.Load(ctx.Request.InputStream)
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("soap", SoapNs)
            _request = CType(doc.SelectSingleNode("/soap:Envelope/soap:Body/*", nsm), XmlElement)
            If _request Is Nothing Then Throw New Exception("No SOAP body.")
            method = _request.LocalName
            _results = New List(Of KeyValuePair(Of String, Object))
            Dim ok As Boolean = Run(method)
            _results.Insert(0, New KeyValuePair(Of String, Object)(method & "Result", ok))
            body = Envelope(method & "Response", _results)
            Console.WriteLine(method & " -> " & ok)
        Catch ex As Exception
            status = 500
            body = System.Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNs & """><soap:Body><soap:Fault>" & _
                   "<faultcode>soap:Server</faultcode><faultstring>" & System.Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault></soap:Body></soap:Envelope>")
            Console.WriteLine(method & " fault: " & ex.Message)
        End Try
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>The response element, its parts in the order of the proxy's results array.</summary>
    Private Function Envelope(ByVal name As String, ByVal parts As List(Of KeyValuePair(Of String, Object))) As Byte()
        Dim ms As New MemoryStream
        Dim settings As New XmlWriterSettings
        settings.Encoding = New System.Text.UTF8Encoding(False)
        Using w As XmlWriter = XmlWriter.Create(ms, settings)
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", SoapNs)
            w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
            w.WriteStartElement("Body", SoapNs)
            w.WriteStartElement(name, Ns)
            For Each p As KeyValuePair(Of String, Object) In parts
                If TypeOf p.Value Is DataSet Then
                    ' A DataSet goes as XmlSerializer writes it: its schema, then its diffgram.
                    Dim root As New XmlRootAttribute(p.Key)
                    root.Namespace = Ns
                    Dim ser As New XmlSerializer(GetType(DataSet), root)
                    ser.Serialize(w, p.Value)
                ElseIf TypeOf p.Value Is Boolean Then
                    w.WriteElementString(p.Key, Ns, XmlConvert.ToString(CBool(p.Value)))
                ElseIf p.Value IsNot Nothing Then
                    w.WriteElementString(p.Key, Ns, p.Value.ToString)
                End If
            Next
            w.WriteEndDocument()
        End Using
        Return ms.ToArray
    End Function

    Private Function Arg(ByVal name As String) As String
        Dim el As XmlElement = _request.Item(name, Ns)
        Return If(el Is Nothing, "", el.InnerText)
    End Function

    Private Function ArgDataSet(ByVal name As String) As DataSet
        Dim el As XmlElement = _request.Item(name, Ns)
        If el Is Nothing Then Return Nothing
        Dim root As New XmlRootAttribute(name)
        root.Namespace = Ns
        Return CType(New XmlSerializer(GetType(DataSet), root).Deserialize(New XmlNodeReader(el)), DataSet)
    End Function

    Private Sub Result(ByVal name As String, ByVal value As Object)
        _results.Add(New KeyValuePair(Of String, Object)(name, value))
    End Sub

    ''' <summary>Runs one web method; its ByRef parts go to _results in the proxy's order.</summary>
    Private Function Run(ByVal method As String) As Boolean
        Dim sErr As String = ""
        Dim ok As Boolean
        Dim ds As DataSet = Nothing
        Select Case method
            Case "CheckAuthentication"
                ok = CheckAuthentication(Arg("UserID"), Arg("Pwd"), sErr, ds)
                Result("sErr", sErr) : Result("dsCompany", ds)
            Case "GetTreeDoc"
                ok = GetTreeDoc(sErr, ds)
                Result("sErr", sErr) : Result("dsTree", ds)
            Case "PublishPDFInCategory"
                Dim docID As Integer = CInt(Val(Arg("refDocID")))
                ok = PublishPDFInCategory(sErr, docID)
                Result("sErr", sErr) : Result("refDocID", docID)
            Case "PublishDataInCategory"
                ds = ArgDataSet("dsPolicies")
                ok = PublishDataInCategory(ds, sErr)
                Result("dsPolicies", ds) : Result("sErr", sErr)
            Case "DeletePolicy"
                ok = DeletePolicy(ArgDataSet("dsPolicies"), sErr)
                Result("sErr", sErr)
            Case "UpdatePolicy"
                ds = ArgDataSet("dsPolicies")
                ok = UpdatePolicy(ds, sErr)
                Result("dsPolicies", ds) : Result("sErr", sErr)
            Case "DeleteHeadingPolicy"
                ok = DeleteHeadingPolicy(sErr)
                Result("sErr", sErr)
            Case "GetDesktopApproval"
                ok = GetDesktopApproval(sErr, ds)
                Result("sErr", sErr) : Result("dsApproval", ds)
            Case "UpdateDesktopApproval"
                ok = UpdateDesktopApproval(sErr)
                Result("sErr", sErr)
            Case Else
                Throw New Exception("Web method " & method & " is not served.")
        End Select
        Return ok
    End Function

#End Region

#Region " Companies, users and the store "

    ''' <summary>The company's user who signs in with this email and password, or Nothing.</summary>
    Private Function FindUser(ByVal email As String, ByVal pwd As String, ByVal companyID As String) As XmlElement
        For Each u As XmlElement In _users.SelectNodes("/dashboard/company/user")
            If u.GetAttribute("email").ToLower = email.Trim.ToLower AndAlso u.GetAttribute("password") = pwd _
               AndAlso CType(u.ParentNode, XmlElement).GetAttribute("id") = companyID Then Return u
        Next
        Return Nothing
    End Function

    ''' <summary>Checks the request's userID, pwd and companyID; sErr tells why when it fails.</summary>
    Private Function SignIn(ByRef sErr As String) As XmlElement
        Dim u As XmlElement = FindUser(Arg("userID"), Arg("pwd"), Arg("companyID"))
        If u Is Nothing Then sErr = "Invalid user ID or password for company " & Arg("companyID") & "."
        Return u
    End Function

    Private Sub LoadStore()
        _store = New DataSet("dashboard")
        With _store.Tables.Add("treecat").Columns
            .Add("CatID", GetType(Integer)) : .Add("CompanyID") : .Add("CatDesc") : .Add("catType")
            .Add("catParent", GetType(Integer)) : .Add("catseq", GetType(Integer)) : .Add("sourcefile") : .Add("userID")
        End With
        With _store.Tables.Add("docs").Columns
            .Add("docid", GetType(Integer)) : .Add("CompanyID") : .Add("catID", GetType(Integer)) : .Add("doctitle")
            .Add("shortdesc") : .Add("docseq", GetType(Integer)) : .Add("AuthorizedUsers") : .Add("userID")
        End With
        _store.Tables.Add("sequence").Columns.Add("lastid", GetType(Integer))
        Dim file As String = Path.Combine(_dataDir, "store.xml")
        If System.IO.File.Exists(file) Then
            _store.ReadXml(file, XmlReadMode.IgnoreSchema)
        Else
            ' First start: the categories named in the users file.
            For Each c As XmlElement In _users.SelectNodes("/dashboard/company/category")
                Dim owner As String = c.GetAttribute("user")
                AddCat(CType(c.ParentNode, XmlElement).GetAttribute("id"), c.GetAttribute("name"), If(owner = "", "C", "P"), 0, 0, Nothing, owner)
            Next
            SaveStore()
        End If
    End Sub

    Private Sub SaveStore()
        _store.AcceptChanges()
        _store.WriteXml(Path.Combine(_dataDir, "store.xml"))
    End Sub

    ''' <summary>Categories and documents share one id sequence, and no id is given twice, so an id names one thing.</summary>
    Private Function NextID() As Integer
        Dim seq As DataTable = _store.Tables("sequence")
        If seq.Rows.Count = 0 Then seq.Rows.Add(0)
        seq.Rows(0)("lastid") = CInt(seq.Rows(0)("lastid")) + 1
        Return CInt(seq.Rows(0)("lastid"))
    End Function

    Private Function AddCat(ByVal companyID As String, ByVal desc As String, ByVal catType As String, ByVal parent As Integer, ByVal seq As Integer, ByVal sourcefile As String, ByVal userID As String) As DataRow
        Dim r As DataRow = _store.Tables("treecat").NewRow
        r("CatID") = NextID() : r("CompanyID") = companyID : r("CatDesc") = desc : r("catType") = catType
        r("catParent") = parent : r("catseq") = seq : r("userID") = userID
        If sourcefile IsNot Nothing Then r("sourcefile") = sourcefile
        _store.Tables("treecat").Rows.Add(r)
        Return r
    End Function

    Private Function FindRow(ByVal table As String, ByVal idColumn As String, ByVal companyID As String, ByVal id As Object) As DataRow
        If id Is Nothing OrElse IsDBNull(id) Then Return Nothing
        Dim rows() As DataRow = _store.Tables(table).Select(idColumn & "=" & CInt(id) & " and CompanyID='" & companyID.Replace("'", "''") & "'")
        Return If(rows.Length = 0, Nothing, rows(0))
    End Function

    Private Function DocFile(ByVal docid As Object) As String
        Return Path.Combine(Path.Combine(_dataDir, "docs"), CInt(docid) & ".pdf")
    End Function

    ''' <summary>Writes a document's title, description and PDF (Base64, as the callers send it).</summary>
    Private Sub SetDoc(ByVal doc As DataRow, ByVal title As Object, ByVal shortDesc As Object, ByVal content As Object)
        doc("doctitle") = title
        doc("shortdesc") = shortDesc
        Dim bytes() As Byte = Convert.FromBase64String(If(IsDBNull(content) OrElse content Is Nothing, "", CStr(content)))
        File.WriteAllBytes(DocFile(doc("docid")), bytes)
    End Sub

    Private Function AddDoc(ByVal companyID As String, ByVal catID As Integer, ByVal seq As Integer, ByVal userID As String) As DataRow
        Dim r As DataRow = _store.Tables("docs").NewRow
        r("docid") = NextID() : r("CompanyID") = companyID : r("catID") = catID : r("docseq") = seq : r("userID") = userID
        _store.Tables("docs").Rows.Add(r)
        Return r
    End Function

    Private Sub DeleteDoc(ByVal doc As DataRow)
        If File.Exists(DocFile(doc("docid"))) Then File.Delete(DocFile(doc("docid")))
        doc.Delete()
    End Sub

    ''' <summary>Deletes a category with its sub-categories and documents.</summary>
    Private Sub DeleteCat(ByVal cat As DataRow)
        For Each d As DataRow In _store.Tables("docs").Select("catID=" & CInt(cat("CatID")))
            DeleteDoc(d)
        Next
        For Each c As DataRow In _store.Tables("treecat").Select("catParent=" & CInt(cat("CatID")))
            DeleteCat(c)
        Next
        cat.Delete()
    End Sub

    Private Function Copy(ByVal table As String, ByVal filter As String) As DataTable
        Dim t As DataTable = _store.Tables(table).Clone
        For Each r As DataRow In _store.Tables(table).Select(filter)
            t.ImportRow(r)
        Next
        Return t
    End Function

#End Region

#Region " Web methods "

    ''' <summary>Table Company (CompanyID, CompanyName, userID): the companies this sign-in works for.</summary>
    Private Function CheckAuthentication(ByVal email As String, ByVal pwd As String, ByRef sErr As String, ByRef ds As DataSet) As Boolean
        ds = New DataSet("Companies")
        Dim t As DataTable = ds.Tables.Add("Company")
        t.Columns.Add("CompanyID") : t.Columns.Add("CompanyName") : t.Columns.Add("userID")
        For Each c As XmlElement In _users.SelectNodes("/dashboard/company")
            Dim u As XmlElement = FindUser(email, pwd, c.GetAttribute("id"))
            If u IsNot Nothing Then t.Rows.Add(c.GetAttribute("id"), c.GetAttribute("name"), u.GetAttribute("id"))
        Next
        If t.Rows.Count = 0 Then
            sErr = "Invalid user ID or password."
            ds = Nothing
            Return False
        End If
        Return True
    End Function

    ''' <summary>Tables treecat, docs and users of the company.</summary>
    Private Function GetTreeDoc(ByRef sErr As String, ByRef ds As DataSet) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        Dim filter As String = "CompanyID='" & Arg("companyID").Replace("'", "''") & "'"
        ds = New DataSet("Tree")
        ds.Tables.Add(Copy("treecat", filter))
        ds.Tables.Add(Copy("docs", filter))
        Dim users As DataTable = ds.Tables.Add("users")
        users.Columns.Add("userID") : users.Columns.Add("username")
        For Each u As XmlElement In _users.SelectNodes("/dashboard/company[@id='" & Arg("companyID").Replace("'", "") & "']/user")
            users.Rows.Add(u.GetAttribute("id"), u.GetAttribute("name"))
        Next
        Return True
    End Function

    ''' <summary>Replaces document refDocID, or adds a new one to CatID and returns its id.</summary>
    Private Function PublishPDFInCategory(ByRef sErr As String, ByRef docID As Integer) As Boolean
        Dim user As XmlElement = SignIn(sErr)
        If user Is Nothing Then Return False
        Dim companyID As String = Arg("companyID")
        Dim cat As DataRow = FindRow("treecat", "CatID", companyID, Arg("CatID"))
        If cat Is Nothing Then
            sErr = "Category " & Arg("CatID") & " is not found."
            Return False
        End If
        Dim doc As DataRow = If(docID > 0, FindRow("docs", "docid", companyID, docID), Nothing)
        If doc Is Nothing Then
            Dim seq As Object = _store.Tables("docs").Compute("max(docseq)", "catID=" & CInt(cat("CatID")))
            doc = AddDoc(companyID, CInt(cat("CatID")), If(IsDBNull(seq), 1, CInt(seq) + 1), user.GetAttribute("id"))
        End If
        SetDoc(doc, Arg("strTitle"), Arg("strShortDesc"), Arg("strBinaryPDF"))
        docID = CInt(doc("docid"))
        SaveStore()
        Return True
    End Function

    ''' <summary>
    ''' Publishes the rows of table Policies under CatID: a category row (isCategory "Y") becomes a
    ''' category, any other row a document, placed under the category of its ParentId row when that
    ''' is among them. A row whose DashboardID names an item of the company updates it; any other
    ''' gets a new item, whose id goes back in DashboardID and, when the caller sent its map (table
    ''' dashboard_map_tree), in a map row marked isNew "Y" (new) or "U" (id changed).
    ''' </summary>
    Private Function PublishDataInCategory(ByVal ds As DataSet, ByRef sErr As String) As Boolean
        Dim user As XmlElement = SignIn(sErr)
        If user Is Nothing Then Return False
        Dim companyID As String = Arg("companyID")
        Dim target As DataRow = FindRow("treecat", "CatID", companyID, Arg("CatID"))
        If target Is Nothing Then
            sErr = "Category " & Arg("CatID") & " is not found."
            Return False
        End If
        If ds Is Nothing OrElse ds.Tables("Policies") Is Nothing Then
            sErr = "No policies to publish."
            Return False
        End If
        Dim placed As New Dictionary(Of Integer, Integer)
        Dim done As New List(Of DataRow)
        For Each row As DataRow In ds.Tables("Policies").Rows
            PublishRow(row, ds, target, user.GetAttribute("id"), placed, done)
        Next
        SaveStore()
        Return True
    End Function

    Private Sub PublishRow(ByVal row As DataRow, ByVal ds As DataSet, ByVal target As DataRow, ByVal userID As String, ByVal placed As Dictionary(Of Integer, Integer), ByVal done As List(Of DataRow))
        If done.Contains(row) Then Exit Sub
        done.Add(row)
        Dim companyID As String = CStr(target("CompanyID"))
        Dim id As Integer = CInt(row("id"))
        Dim parent As Integer = CInt(target("CatID"))
        If Not IsDBNull(row("ParentId")) Then
            Dim parents() As DataRow = ds.Tables("Policies").Select("id=" & CInt(row("ParentId")) & " and isCategory='Y'")
            If parents.Length > 0 Then
                PublishRow(parents(0), ds, target, userID, placed, done)
                If placed.ContainsKey(CInt(row("ParentId"))) Then parent = placed(CInt(row("ParentId")))
            End If
        End If
        Dim seq As Integer = If(IsDBNull(row("NodeOrder")), 0, CInt(row("NodeOrder")))
        Dim oldID As Object = row("DashboardID")
        Dim item As DataRow
        If CStr(row("isCategory")) = "Y" Then
            item = FindRow("treecat", "CatID", companyID, oldID)
            If item Is Nothing Then item = AddCat(companyID, "", CStr(target("catType")), parent, seq, Arg("SourceFileName"), CStr(target("userID")))
            item("CatDesc") = row("Title") : item("catParent") = parent : item("catseq") = seq
            If Not placed.ContainsKey(id) Then placed(id) = CInt(item("CatID"))
        Else
            item = FindRow("docs", "docid", companyID, oldID)
            If item Is Nothing Then item = AddDoc(companyID, parent, seq, userID)
            item("catID") = parent : item("docseq") = seq
            SetDoc(item, row("Title"), row("ShortDesc"), row("Content"))
        End If
        Dim newID As Integer = CInt(item(0))
        row("DashboardID") = newID
        Dim map As DataTable = ds.Tables("dashboard_map_tree")
        If map Is Nothing OrElse (Not IsDBNull(oldID) AndAlso CInt(oldID) = newID) Then Exit Sub
        If IsDBNull(oldID) Then
            Dim m As DataRow = map.NewRow
            m("CompanyID") = companyID : m("PolicyTreeID") = id : m("DashboardID") = newID : m("isNew") = "Y"
            map.Rows.Add(m)
        Else
            For Each m As DataRow In map.Select("PolicyTreeID=" & id & " and DashboardID=" & CInt(oldID))
                m("DashboardID") = newID : m("isNew") = "U"
            Next
        End If
    End Sub

    ''' <summary>Deletes the items named by DashboardID in table dashboard_map_tree: documents, or categories when isCategory.</summary>
    Private Function DeletePolicy(ByVal ds As DataSet, ByRef sErr As String) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        Dim isCategory As Boolean = XmlConvert.ToBoolean(Arg("isCategory"))
        If ds IsNot Nothing AndAlso ds.Tables("dashboard_map_tree") IsNot Nothing Then
            For Each m As DataRow In ds.Tables("dashboard_map_tree").Rows
                Dim item As DataRow = FindRow(If(isCategory, "treecat", "docs"), If(isCategory, "CatID", "docid"), Arg("companyID"), m("DashboardID"))
                If item Is Nothing Then
                    sErr &= If(sErr = "", "", vbCrLf) & If(isCategory, "Category ", "Policy ") & m("DashboardID").ToString & " is not found."
                ElseIf isCategory Then
                    DeleteCat(item)
                Else
                    DeleteDoc(item)
                End If
            Next
        End If
        SaveStore()
        Return sErr = ""
    End Function

    ''' <summary>Rewrites the title and, for documents, the PDF of each Policies row's DashboardID item.</summary>
    Private Function UpdatePolicy(ByVal ds As DataSet, ByRef sErr As String) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        If ds Is Nothing OrElse ds.Tables("Policies") Is Nothing Then
            sErr = "No policies to update."
            Return False
        End If
        For Each row As DataRow In ds.Tables("Policies").Rows
            Dim isCategory As Boolean = (row("isCategory").ToString = "Y")
            Dim item As DataRow = FindRow(If(isCategory, "treecat", "docs"), If(isCategory, "CatID", "docid"), Arg("companyID"), row("DashboardID"))
            If item Is Nothing Then
                sErr &= If(sErr = "", "", vbCrLf) & "'" & row("Title").ToString & "' (" & row("DashboardID").ToString & ") is not found."
            ElseIf isCategory Then
                item("CatDesc") = row("Title")
            Else
                SetDoc(item, row("Title"), row("ShortDesc"), row("Content"))
            End If
        Next
        SaveStore()
        Return sErr = ""
    End Function

    Private Function DeleteHeadingPolicy(ByRef sErr As String) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        Dim cat As DataRow = FindRow("treecat", "CatID", Arg("companyID"), Arg("CatID"))
        If cat Is Nothing Then
            sErr = "Category " & Arg("CatID") & " is not found."
            Return False
        End If
        DeleteCat(cat)
        SaveStore()
        Return True
    End Function

    ''' <summary>
    ''' approvals.xml in the data folder: one approval element a recipient's answer, with attributes
    ''' id, company, application, dbfile, uniqueid, agreedby, agreests ("Y" agreed) and desktop ("Y"
    ''' once the desktop program has taken it).
    ''' </summary>
    Private Function Approvals(ByRef doc As XmlDocument) As List(Of XmlElement)
        doc = New XmlDocument
        Dim file As String = Path.Combine(_dataDir, "approvals.xml")
        If System.IO.File.Exists(file) Then doc.Load(file) Else doc.LoadXml("<approvals/>")
        Dim list As New List(Of XmlElement)
        For Each a As XmlElement In doc.DocumentElement.SelectNodes("approval")
            If a.GetAttribute("company") = Arg("companyID") AndAlso a.GetAttribute("application") = Arg("applicationID") _
               AndAlso a.GetAttribute("dbfile") = Arg("dbfile") Then list.Add(a)
        Next
        Return list
    End Function

    ''' <summary>Table Approval (id, UniqueID, agreedby, agreests): the answers the desktop has not taken yet.</summary>
    Private Function GetDesktopApproval(ByRef sErr As String, ByRef ds As DataSet) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        ds = New DataSet("Approvals")
        Dim t As DataTable = ds.Tables.Add("Approval")
        t.Columns.Add("id", GetType(Integer)) : t.Columns.Add("UniqueID") : t.Columns.Add("agreedby") : t.Columns.Add("agreests")
        Dim doc As XmlDocument = Nothing
        For Each a As XmlElement In Approvals(doc)
            If a.GetAttribute("desktop") <> "Y" Then
                t.Rows.Add(CInt(a.GetAttribute("id")), a.GetAttribute("uniqueid"), a.GetAttribute("agreedby"), a.GetAttribute("agreests"))
            End If
        Next
        Return True
    End Function

    Private Function UpdateDesktopApproval(ByRef sErr As String) As Boolean
        If SignIn(sErr) Is Nothing Then Return False
        Dim doc As XmlDocument = Nothing
        For Each a As XmlElement In Approvals(doc)
            If a.GetAttribute("id") = Arg("id") Then
                a.SetAttribute("desktop", "Y")
                doc.Save(Path.Combine(_dataDir, "approvals.xml"))
                Return True
            End If
        Next
        sErr = "Approval " & Arg("id") & " is not found."
        Return False
    End Function

#End Region

End Module
