' Signs the user in to the dashboard web service, lets them pick a company, and shows that
' company's document categories and each user's documents in one tree. It then lets them choose a
' target category or document and the policies to send from the local policy tree. Publishing
' takes one of two paths: summary mode compiles the handbook, prints it to PDF and uploads it as
' base64; detail mode converts the policies to a data table, publishes it, and records templates
' and policy-to-dashboard ID mappings in local tables. The steps run Load and the timer, then
' logon, Next, choose, and submit. They share the saved category and document IDs, the template
' fields and the list of checked policy IDs, and all navigation goes through ActivateTab because
' the tab headers are hidden.
Imports Crownwood.DotNetMagic.Controls
Imports System.IO

Public Class FrmPublish

    ''' <summary>
    ''' Set in btnNext_Click from the selected company row's userID. SetListCategory compares it
    ''' with "[id]" entries in AuthorizedUsers and with each document owner's ID.
    ''' </summary>
    Private curUserID As String = ""
    ''' <summary>
    ''' Filled through the CheckAuthentication call. Its "Company" table supplies CompanyName,
    ''' CompanyID and userID for the company combo and for btnNext_Click.
    ''' </summary>
    Private dsCompany As DataSet = Nothing

    Private _mainForm As MainForm

    'Tree Policy
    Private _whatToCompileArr As ArrayList
    ''' <summary>
    ''' Created on first summary submit and kept. Only its cbUseDocFormat state and the
    ''' WhatToCompileArr hand-off are used here.
    ''' </summary>
    Private compileForm As CompileHandbookForm = Nothing
    ''' <summary>
    ''' Taken from the main form after the handbook compile. SaveReportAsPDF prints it, so it must
    ''' be assigned before that call.
    ''' </summary>
    Private _tern1 As SubSystems.TE.Tern = Nothing

    ''' <summary>
    ''' Last target category and document keys, kept as text. GetIDConfiguration loads them and they
    ''' preselect tree nodes; btnChoosePolicy_Click overwrites them, btnSubmit_Click converts them
    ''' to integers, and FormClosing saves them back. A document ID of "0" means a new document
    ''' under the category.
    ''' </summary>
    Private strSavedPrevCatID As String = ""
    Private strSavedPrevDocID As String = ""
    Private isSubmitted As Boolean = False
    Private PMFileName As String = ""

    ''' <summary>
    ''' Template state for detail publishing. TemplateID 0 is the first "Entire Handbook" template,
    ''' and new templates take the company's highest TemplateID plus one.
    ''' </summary>
    Private isNewTemplate As Boolean = False
    Private strTemplateName As String = ""
    Private strCompanyID As String = ""
    ''' <summary>
    ''' "W1" when publishing to the category stored with template 0 (or on first publish), "W2" for
    ''' any other category. It stays empty after btnChoosePolicy_Click resets it.
    ''' </summary>
    Private strPublishCriteria As String = ""
    Private TemplateID As Integer
    Private dtTemplate As DataTable
    Private strsql As String
    ''' <summary>
    ''' Re-entrancy guard for tcPolicy_AfterCheck. The handler sets Checked on other nodes itself,
    ''' and while the flag is True any nested AfterCheck does nothing.
    ''' </summary>
    Private _afterCheckDisalbled As Boolean

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on every close, submitted or not, so the next session preselects the last chosen
    ''' category and document.
    ''' </summary>
    Private Sub FrmPublish_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _mainForm.SaveDashboardConfigValue("folder", strSavedPrevCatID)
        _mainForm.SaveDashboardConfigValue("docid", strSavedPrevDocID)
    End Sub

    Private Sub FrmPublish_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The logo is optional and is loaded only when the image file exists beside the
        ' application.
        Dim fPath As String = My.Application.Info.DirectoryPath & "\Logo\" & "DM Publish.png"

        If System.IO.File.Exists(fPath) Then
            pictbox1.ImageLocation = fPath
        End If

        ' Tab headers are hidden, so pages change only through ActivateTab: 0 logon, 1 document
        ' tree, 2 policy selection, 3 template management.
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        ActivateTab(0)
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Marks page idx as the only selected page and focuses it. idx must be 0 to 3, or the indexer
    ''' throws.
    ''' </summary>
    Private Sub ActivateTab(ByVal idx As Integer)
        TabControl1.TabPages(0).Selected = IIf(idx = 0, True, False)
        TabControl1.TabPages(1).Selected = IIf(idx = 1, True, False)
        TabControl1.TabPages(2).Selected = IIf(idx = 2, True, False)
        TabControl1.TabPages(3).Selected = IIf(idx = 3, True, False)
        TabControl1.TabPages(idx).Select()

    End Sub

    ''' <summary>
    ''' Creates the config table in the PM file on first use. When the table had to be created in
    ''' this call, the save-ID checkbox is disabled. It then fills the logon boxes and saved keys
    ''' from stored values and keeps the PM file's name without its folder for
    ''' PublishDataInCategory.
    ''' </summary>
    Private Sub GetIDConfiguration()
        Dim email As String = ""
        Dim pwd As String = ""
        Dim fname As FileInfo
        If Not _mainForm.PMFile.Database.CheckIfTableExists("DashBoard_Config") Then
            strsql = "create table DashBoard_Config (ConfigType Text(15), ConfigValue Text(200), CONSTRAINT PrimaryKey PRIMARY KEY(ConfigType)  )"
            _mainForm.PMFile.Database.ExecuteNonQuery(strsql)
            chkSaveID.Enabled = False
        End If

        email = _mainForm.GetDashboardConfigValue("email")
        pwd = _mainForm.GetDashboardConfigValue("pwd")

        strSavedPrevCatID = _mainForm.GetDashboardConfigValue("folder")
        strSavedPrevDocID = _mainForm.GetDashboardConfigValue("docid")

        ' FileInfo.Name drops the directory, e.g. a path ending "\Data\Manual.pm" gives
        ' "Manual.pm".
        fname = New FileInfo(_mainForm.PMFile.PmFilePath)
        PMFileName = fname.Name
        txtUser.Text = email
        txtPwd.Text = pwd

    End Sub

    ''' <summary>
    ''' Stores trimmed values, matching the trimmed values sent to the service.
    ''' </summary>
    Private Sub SaveIDConfiguration()

        _mainForm.SaveDashboardConfigValue("email", txtUser.Text.Trim)
        _mainForm.SaveDashboardConfigValue("pwd", txtPwd.Text.Trim)

    End Sub

    ''' <summary>
    ''' Disabling the timer first makes it a one-shot, so the config read runs once, after Load has
    ''' returned.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        GetIDConfiguration()
    End Sub

    ''' <summary>
    ''' The button stays disabled after a successful check so logon cannot repeat. It is re-enabled
    ''' only when validation fails.
    ''' </summary>
    Private Sub btnLogonKPIDash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogonKPIDash.Click

        btnLogonKPIDash.Enabled = False

        If Not isValidUser() Then
            btnLogonKPIDash.Enabled = True
            Exit Sub
        End If

        If chkSaveID.Checked Then SaveIDConfiguration()
        GroupBox2.Visible = True
        txtUser.Enabled = False
        txtPwd.Enabled = False
        chkSaveID.Visible = False
        btnNext.Visible = True


    End Sub

    ''' <summary>
    ''' Raising error 400 with the service's message jumps into Catch, which shows the text and
    ''' returns False. On success the company combo is bound. With zero companies Next is disabled
    ''' and nothing is selected; with exactly one, btnNext_Click runs at once so the user skips that
    ''' step.
    ''' </summary>
    Private Function isValidUser() As Boolean
        Dim dashboardService As New kpidashboard.KPIDashBoard
        Dim errstr As String = ""
        isValidUser = True
        Try
            If Not dashboardService.CheckAuthentication(txtUser.Text.Trim, txtPwd.Text.Trim, errstr, dsCompany) Then
                Err.Raise(400, , errstr)
            End If
            cboCompany.DataSource = dsCompany.Tables("Company")
            cboCompany.DisplayMember = "CompanyName"
            cboCompany.ValueMember = "CompanyID"
            GroupBox2.Visible = True
            If dsCompany.Tables("Company").Rows.Count < 1 Then
                btnNext.Enabled = False
                cboCompany.SelectedIndex = -1
            Else
                cboCompany.SelectedIndex = 0
            End If

            ' Example: one Company row gives SelectedIndex 0, then the direct call opens the
            ' document tree without a click on Next.
            If dsCompany.Tables("Company").Rows.Count = 1 Then
                btnNext_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            isValidUser = False
            MsgBox("Fail to check authentication." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' The Enabled check matters because isValidUser calls this handler directly, even when no
    ''' company exists. Refresh and DoEvents paint the tree tab before the slow service call in
    ''' DisplayTreeDoc.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        If Not btnNext.Enabled Then Exit Sub
        Try
            If cboCompany.SelectedItem Is Nothing Then
                MsgBox("Please select company from the list.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Looks up the full row of the selected company to read its userID, the user identity
            ' within that company.
            Dim rows() As DataRow = dsCompany.Tables("company").Select("CompanyID='" & cboCompany.SelectedValue & "'")
            If rows.Length < 1 Then
                MsgBox("Company Not selected", MsgBoxStyle.Information)
                Exit Sub
            End If

            curUserID = rows(0)("userID")
            ActivateTab(1)
            lblmsg.Text = ""
            Refresh()
            Application.DoEvents()
            DisplayTreeDoc()
        Catch ex As Exception
            MsgBox("Runtime error in btnNext_Click()." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive builder for one level of the category tree. It takes rows of catType whose
    ''' catParent equals parentID, ordered by catseq, and adds each with its documents (ordered by
    ''' docseq) before descending with the category's own CatID. Tags use "NodeType,&lt;type&gt;;",
    ''' which btnChoosePolicy_Click splits on ";" then ",". A category with a nonblank sourcefile
    ''' becomes XGROUPX, and its documents become XDOCX.
    ''' </summary>
    Private Sub SetListCategory(ByVal pnode As Node, ByVal parentID As Integer, ByVal dt As DataTable, ByVal dtdocs As DataTable, ByVal userID As String, ByVal catType As String)

        Dim rows() As DataRow = dt.Select("catType='" & catType & "' and catParent=" & parentID, "catseq asc")
        Dim isPolicyCategory As Boolean = False
        For Each row In rows
            Dim node As New Node
            Dim rowDoc() As DataRow
            node.Text = row("CatDesc")
            node.Key = row("CatID")
            ' A null or blank sourcefile both mean an ordinary GROUP category, which can receive
            ' new documents.
            If IsDBNull(row("sourcefile")) Then
                node.Tag = "NodeType,GROUP;"
                isPolicyCategory = False
                node.Image = _mainForm.ImageList2.Images(4)
            Else
                If row("sourcefile").ToString.Trim = "" Then
                    node.Tag = "NodeType,GROUP;"
                    isPolicyCategory = False
                    node.Image = _mainForm.ImageList2.Images(4)
                Else
                    node.Tag = "NodeType,XGROUPX;"
                    isPolicyCategory = True
                    node.Image = _mainForm.ImageList2.Images(17)
                End If
            End If

            pnode.Nodes.Add(node)
            ' Reselects the category saved from the previous session so the user lands where they
            ' last published.
            If strSavedPrevCatID.Trim <> "" Then
                If node.Key = strSavedPrevCatID Then
                    node.Select()
                End If
            End If

            ' catID is numeric, so the filter has no quotes; this takes every document of this
            ' category.
            rowDoc = dtdocs.Select("catID=" & row("catid"), "docseq asc")
            For Each rowD In rowDoc
                Dim nodeDoc As New Node
                nodeDoc.Text = rowD("doctitle")
                nodeDoc.Key = rowD("docid")
                If isPolicyCategory Then
                    nodeDoc.Tag = "NodeType,XDOCX;"
                Else
                    nodeDoc.Tag = "NodeType,DOC;"
                End If

                ' Company ("C") documents appear only when AuthorizedUsers is null or lists the
                ' current user in brackets, e.g. "[12][40]" for user 40.
                If catType = "C" Then
                    If IsDBNull(rowD("AuthorizedUsers")) OrElse rowD("AuthorizedUsers").ToString.Contains("[" & curUserID & "]") Then
                        node.Nodes.Add(nodeDoc)
                    End If
                Else
                    ' Personal documents get a second tag part, "PT, P" when the owner is the
                    ' current user (case-insensitive) or "PT, O" otherwise. Another user's
                    ' document is skipped when AuthorizedUsers is set and lacks the current user.
                    nodeDoc.Tag = nodeDoc.Tag & "PT, " & IIf(userID.Trim.ToLower = curUserID.Trim.ToLower, "P", "O") & ";"
                    'hard copy restriction
                    If userID <> curUserID Then
                        If Not IsDBNull(rowD("AuthorizedUsers")) Then
                            If Not rowD("AuthorizedUsers").ToString.Contains("[" & curUserID & "]") Then
                                GoTo noAccess
                            End If
                        End If
                    End If
                    node.Nodes.Add(nodeDoc)
                End If
noAccess:
                ' The saved document wins over the saved category: any earlier selection is
                ' cleared before the document is selected.
                If strSavedPrevDocID.Trim <> "" Then
                    If nodeDoc.Key = strSavedPrevDocID Then
                        If Not tcDoc.SelectedNode Is Nothing Then tcDoc.SelectedNode.Deselect()
                        nodeDoc.Select()
                    End If
                End If
            Next

            SetListCategory(node, row("CatID"), dt, dtdocs, userID, catType)

            ' Runs after the recursion, so the count includes subcategories as well as documents;
            ' only a truly empty ordinary category gets the empty-folder image.
            If (node.Nodes.Count = 0) And Not isPolicyCategory Then
                node.Image = _mainForm.ImageList2.Images(18)
            End If

        Next

    End Sub

    ''' <summary>
    ''' The userID filter only decides whether a user's branch is built at all. SetListCategory then
    ''' selects "P" rows by type and parent, and receives userid to mark ownership and access.
    ''' </summary>
    Private Sub GetUserListCategory(ByVal pnode As Node, ByVal userid As String, ByVal dt As DataTable, ByVal dtDocs As DataTable)

        Dim rows() As DataRow

        rows = dt.Select("CatType='P' and userID='" & userid & "'")

        If rows.Length > 0 Then
            SetListCategory(pnode, 0, dt, dtDocs, userid, "P")
        End If
        rows = Nothing
    End Sub

    ''' <summary>
    ''' Fetches the treecat, docs and users tables in one service call. It builds a "Company" root
    ''' and a "Users Documents" root with one node per user, fully expanding the current user's
    ''' node. If the company has no template yet, the choose button becomes "Submit" so the first
    ''' publish covers the entire handbook. Any failure disables the choose button.
    ''' </summary>
    Private Sub DisplayTreeDoc()
        Dim dashboardService As New kpidashboard.KPIDashBoard
        Dim dsReport As DataSet = Nothing
        Dim errstr As String = ""
        Dim flgResult As Boolean = True

        Try
            lblmsg.Text = "searching data in KPIDashboard ......."
            lblmsg.Refresh()
            Application.DoEvents()
            If Not dashboardService.GetTreeDoc(txtUser.Text.Trim, txtPwd.Text.Trim, cboCompany.SelectedValue, errstr, dsReport) Then
                Err.Raise(400, , errstr)
            End If
            lblmsg.Text = "Setting Company's tree category......."

            Dim rows() As DataRow
            Dim pnode As Node
            Dim node As Node
            pnode = New Node()
            pnode.Text = "Company"
            pnode.Key = "pCompany"
            pnode.NodeFont = New Font(Font, FontStyle.Bold)
            pnode.Tag = "NodeType,Root;"
            tcDoc.Nodes.Add(pnode)
            ' Company categories are built only when at least one "C" row exists.
            rows = dsReport.Tables("treecat").Select("cattype='C'")
            If rows.Length > 0 Then
                SetListCategory(pnode, 0, dsReport.Tables("treecat"), dsReport.Tables("docs"), "", "C")
            End If
            pnode.Expand()


            lblmsg.Text = "Setting User's document tree category......."
            lblmsg.Refresh()
            Application.DoEvents()
            pnode = New Node()
            pnode.Text = "Users Documents"
            pnode.Key = "pPersonal"
            pnode.NodeFont = New Font(Font, FontStyle.Bold)
            pnode.Tag = "NodeType,Root;"
            tcDoc.Nodes.Add(pnode)
            For Each rowuser As DataRow In dsReport.Tables("users").Rows
                lblmsg.Text = "Setting User's document tree category ( " & rowuser("username") & " )......."
                lblmsg.Refresh()
                Application.DoEvents()
                node = New Node(rowuser("username"))
                node.Key = rowuser("userID")
                node.Tag = "NodeType,USER;"
                node.Image = _mainForm.ImageList2.Images(16)
                pnode.Nodes.Add(node)
                GetUserListCategory(node, rowuser("userid"), dsReport.Tables("treecat"), dsReport.Tables("docs"))
                If rowuser("userid") = curUserID Then
                    node.Expanded = True
                    node.ExpandAll()
                End If
            Next
            pnode.Expand()

            lblmsg.Text = ""
            lblmsg.Refresh()
            ' The button caption "Submit" is the flag that btnChoosePolicy_Click and
            ' btnSubmit_Click test for first-time publishing.
            If CheckIfNewPublish() Then
                btnChoosePolicy.Text = "Submit"
                Panel4.Visible = False
            End If

            loadTemplate()
            Application.DoEvents()

        Catch ex As Exception
            flgResult = False
            btnChoosePolicy.Enabled = False
            MsgBox("Fail to display category." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' listTemplate gets a copy without the placeholder row for the template tab. cboTemplate gets
    ''' dtTemplate with a "-- Choose from list --" row (TemplateID -1) inserted at index 0. Each
    ''' combo index therefore equals a dtTemplate row index, which cboTemplate_SelectedIndexChanged
    ''' relies on.
    ''' </summary>
    Private Sub loadTemplate()
        dtTemplate = _mainForm.PMFile.Database.ExecuteReader("select * from dashboard_template where companyID = '" & SqlText(cboCompany.SelectedValue) & "'")

        listTemplate.DataSource = dtTemplate.Copy
        listTemplate.ValueMember = "TemplateID"
        listTemplate.DisplayMember = "TemplateName"

        Dim rwnew As DataRow = dtTemplate.NewRow
        rwnew("CompanyID") = cboCompany.SelectedValue
        rwnew("templateid") = -1
        rwnew("templatename") = "-- Choose from list --"
        dtTemplate.Rows.InsertAt(rwnew, 0)

        cboTemplate.DataSource = dtTemplate
        cboTemplate.ValueMember = "TemplateID"
        cboTemplate.DisplayMember = "TemplateName"
    End Sub
    ''' <summary>
    ''' Validates the selected target node by its tag. Example: "NodeType,DOC;PT, P;" splits to
    ''' "NodeType,DOC", so tagprop(1) is "DOC". GROUP publishes a new document under the category
    ''' with detail mode offered. DOC replaces that document in summary mode. XDOCX, XGROUPX, USER
    ''' and Root are refused. In first-publish mode only GROUP passes, and the whole handbook is
    ''' submitted at once.
    ''' </summary>
    Private Sub btnChoosePolicy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoosePolicy.Click
        If tcDoc.SelectedNode Is Nothing Then
            MsgBox("Please select a category.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim tagprop() As String
        Dim taginfo() As String = tcDoc.SelectedNode.Tag.ToString.Split(";")

        tagprop = taginfo(0).Split(",")

        ' Root, USER and XGROUPX tags fall through to the "can not update content of selected
        ' category" message.
        If Not tagprop(1) = "GROUP" Then
            If btnChoosePolicy.Text = "Submit" Then
                MsgBox("This is the first time you publish the entire hand book. Please Choose a category where do you want to publish this entire handbook.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            If tagprop(1) = "DOC" Then

                If (MsgBox("Do you want to update selected document with this generated document ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
                    Exit Sub
                End If
                rbSum.Checked = True
                rbDetail.Enabled = False
                strSavedPrevDocID = tcDoc.SelectedNode.Key
                ' A document's parent node is its category, so replacing a document also fixes the
                ' category used by the service call.
                strSavedPrevCatID = tcDoc.SelectedNode.Parent.Key
                Label5.Text = "Select Policie(s) that will be generated and published to replace document '" & tcDoc.SelectedNode.Text & "'."
            Else
                If tagprop(1) = "XDOCX" Then
                    MsgBox("You can not update to this document", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                MsgBox("You can not update content of selected category", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

        Else
            ' The integer 0 is stored as "0", which btnSubmit_Click reads as "no document to
            ' replace".
            strSavedPrevDocID = 0
            strSavedPrevCatID = tcDoc.SelectedNode.Key
            Label5.Text = "Select Policie(s) that will be generated and published under category '" & tcDoc.SelectedNode.Text & "'."
            rbDetail.Checked = True
            rbDetail.Enabled = True
        End If
        ' Rebuilds the policy tree with every node checked, which also resets the compile list to
        ' all policies.
        ShowTreePolicy()

        If btnChoosePolicy.Text <> "Submit" Then
            strPublishCriteria = ""
            Label5.Tag = tcDoc.SelectedNode.Key

            lblprogress.Text = ""
            GroupBox3.Enabled = True
            rbSum.Enabled = True
            rbDetail.Enabled = True
            ActivateTab(2)
        Else
            If (MsgBox("Do you want to publish this entire handbook ?" & vbCrLf & "It will take several minutes.", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
                Exit Sub
            End If
            ' First publish: detail mode was set in the GROUP branch, and template controls are
            ' hidden because template 0 is created automatically.
            Panel2.Visible = False
            isNewTemplate = True
            ActivateTab(2)
            lblprogress.Text = "Compiling the entire handbook ....."

            Label6.Visible = False
            cboTemplate.Visible = False
            btnNewTemplate.Visible = False

            btnSubmit_Click(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Creates both template tables when DashBoard_Template is missing. It returns True only when
    ''' the selected company has no template rows; after a failure it shows the error and returns
    ''' False. btnSubmit_Click calls it several times, and every call before the template insert
    ''' still returns True on a first publish.
    ''' </summary>
    Private Function CheckIfNewPublish() As Boolean
        CheckIfNewPublish = True
        Dim strsql As String = ""
        Dim dt As DataTable
        Try
            If Not _mainForm.PMFile.Database.CheckIfTableExists("DashBoard_Template") Then
                ' One template per (CompanyID, TemplateID). The map table allows one DashboardID
                ' per policy per template.
                strsql = "create table DashBoard_Template (CompanyID Text(50), TemplateID Integer, TemplateName Text(150), PublishCriteria Text(2), SelectedPolicy Memo, ParentCatID integer, CONSTRAINT PrimaryKey PRIMARY KEY(CompanyID, TemplateID)  )"
                _mainForm.PMFile.Database.ExecuteNonQuery(strsql)
                strsql = "create table Dashboard_map_tree(CompanyID Text(50), TemplateID Integer, PolicyTreeID Integer, DashboardID Integer, CONSTRAINT PrimaryKey PRIMARY KEY(CompanyID, TemplateID, PolicyTreeID)  )"
                _mainForm.PMFile.Database.ExecuteNonQuery(strsql)
            End If
            strsql = "select * from DashBoard_Template where companyId = '" & SqlText(cboCompany.SelectedValue) & "'"
            dt = _mainForm.PMFile.Database.ExecuteReader(strsql)
            If dt.Rows.Count > 0 Then CheckIfNewPublish = False

        Catch ex As Exception
            MsgBox("Runtime error while checking mapping with KPI Dashboard." & vbCrLf & ex.Message)
            CheckIfNewPublish = False
        End Try
    End Function

    ''' <summary>
    ''' Multi-select checks without cascading: tcPolicy_AfterCheck does the parent and child
    ''' propagation itself. Top-level policies are rows with PNodeID 0. A load failure disables
    ''' Submit so nothing is published from a partial tree.
    ''' </summary>
    Private Sub ShowTreePolicy()
        Try
            tcPolicy.BorderStyle = TreeBorderStyle.None
            tcPolicy.AutoEdit = False
            tcPolicy.LineVisibility = LineBoxVisibility.None
            tcPolicy.CheckStates = CheckStates.NormalCheck
            tcPolicy.IgnoreEnsureDisplayedH = True
            tcPolicy.SelectMode = SelectMode.MultiNoCascade

            tcPolicy.Nodes.Clear()

            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyTree ORDER BY NodeOrder ASC")
            _whatToCompileArr = New ArrayList()
            AddChildNodes(dt, 0)
            tcPolicy.ExpandAll()

        Catch ex As Exception
            MsgBox("Runtime error in ShowTreePolicy." & vbCrLf & ex.Message, MsgBoxStyle.Information)
            btnSubmit.Enabled = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Publishes in one of two ways. Summary mode compiles, prints to a temporary PDF and uploads
    ''' it as base64. Detail mode picks template and criteria, converts policies, attaches existing
    ''' mappings, publishes the DataSet, then stores the template row and mappings. Errors raised
    ''' with Err.Raise, and early exits, all end in Finally.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim dashboardService As New kpidashboard.KPIDashBoard
        Dim errstr As String = ""
        Dim strsql As String = ""
        Dim filepath As String = ""
        Try
            Dim catID As Integer
            Dim docID As Integer

            ' Convert.ToInt32 throws FormatException on a blank or non-numeric key, and the Catch
            ' below reports it; btnChoosePolicy_Click normally sets both keys first.
            catID = Convert.ToInt32(strSavedPrevCatID)
            docID = Convert.ToInt32(strSavedPrevDocID)
            strCompanyID = cboCompany.SelectedValue

            'Handbook Export
            _mainForm.PolicyTree.WhatToCompileArr = _whatToCompileArr

            If rbSum.Checked Then

                lblprogress.Text = ""
                lblprogress.Refresh()
                Application.DoEvents()

                ' TopMost is dropped so the InputBox and compile windows can come to the front; it
                ' is restored after compiling.
                Me.TopMost = False
                Dim dtitle As String = ""
                Dim dDesc As String = ""
                ' When replacing a document, the title defaults to the selected document's text;
                ' for a new document it starts empty.
                If strSavedPrevDocID <> "0" Then dtitle = tcDoc.SelectedNode.Text
                dtitle = InputBox("Title for this document:", "Input Title", dtitle)
                If dtitle.Trim = "" Then
                    MsgBox("Title cannot be blank !", MsgBoxStyle.Information)
                    Me.TopMost = True
                    Exit Sub
                End If

                If compileForm Is Nothing Then
                    compileForm = New CompileHandbookForm()
                End If

                compileForm.WhatToCompileArr = _whatToCompileArr

                Dim handbookExport As Handbook = New Handbook()
                handbookExport.MainForm = _mainForm
                handbookExport.FlgUseDocFormat = compileForm.cbUseDocFormat.Checked
                handbookExport.CompileAndExport()

                Me.TopMost = True
                Me.Refresh()
                Application.DoEvents()

                ' The compiled document is in the main form's editor, and SaveReportAsPDF prints
                ' from this field.
                _tern1 = _mainForm.Tern1

                ' Cleared so Finally deletes only a file that SaveReportAsPDF created in this
                ' call.
                filepath = ""
                lblprogress.Text = "converting to pdf ......."
                lblprogress.Refresh()
                Application.DoEvents()
                If SaveReportAsPDF(filepath) Then
                    Dim strfile As String
                    lblprogress.Text = "converting pdf into base64 string ......."
                    lblprogress.Refresh()
                    Application.DoEvents()

                    ' Reads the whole PDF into a buffer sized from the file length. Example: a
                    ' 1,000-byte file gives bytes(999), and its base64 text is 4 × ceil(1000/3) =
                    ' 1,336 characters.
                    Dim fs As FileStream = System.IO.File.Open(filepath, FileMode.Open, FileAccess.Read)
                    Dim br As New BinaryReader(fs)
                    Dim bytes(fs.Length - 1) As Byte
                    Dim bytesRead As Long = fs.Read(bytes, 0, fs.Length)
                    strfile = Convert.ToBase64String(bytes, 0, (bytes.Length))
                    fs.Close()
                    bytes = Nothing
                    br = Nothing
                    fs = Nothing
                    bytesRead = Nothing

                    lblprogress.Text = "submiting document into KPI Dashboard ......."
                    lblprogress.Refresh()
                    Application.DoEvents()
                    ' catID and docID pick the target, with docID 0 meaning a new document. On
                    ' failure the service's error text is raised as error 400.
                    If Not dashboardService.PublishPDFInCategory(txtUser.Text.Trim, txtPwd.Text.Trim, cboCompany.SelectedValue, catID, dtitle, dDesc, strfile, errstr, docID) Then
                        Err.Raise(400, , errstr)
                    End If

                    lblprogress.Text = ""
                    lblprogress.Refresh()
                    Application.DoEvents()

                    MsgBox("Finish submiting document", MsgBoxStyle.Information)

                    ' Kept as the last document so FormClosing saves it for preselection next
                    ' time.
                    strSavedPrevDocID = docID
                    isSubmitted = True
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else

                Dim newTemplate As Boolean = False
                Dim strWhatToCompileArr As String
                Dim i As Integer
                Dim dt As DataTable

                isNewTemplate = False
                strWhatToCompileArr = ""
                ' Joins the IDs, e.g. 3, 7 and 12 become "3, 7, 12", the SelectedPolicy format
                ' that cboTemplate_SelectedIndexChanged splits again.
                For i = 0 To _whatToCompileArr.Count - 1
                    strWhatToCompileArr &= IIf(strWhatToCompileArr.Trim = "", "", ", ") & _whatToCompileArr(i)
                Next
                '------------------------------------------------------------------------------------------------------
                If CheckIfNewPublish() Then
                    newTemplate = True
                    isNewTemplate = True
                    strTemplateName = "Entire Handbook"

                    strPublishCriteria = "W1"
                    TemplateID = 0


                Else
                    lblprogress.Text = ""
                    lblprogress.Refresh()
                    Application.DoEvents()

                    strTemplateName = ""
                    dt = _mainForm.PMFile.Database.ExecuteReader("select * from dashboard_template where CompanyID='" & SqlText(cboCompany.SelectedValue) & "' and templateID=0")
                    ' ParentCatID is the category a template was first published under, so
                    ' republishing there counts as an update of the whole-handbook template.
                    If dt.Rows.Count > 0 AndAlso dt.Rows(0)("ParentCatID") = catID Then
                        strPublishCriteria = "W1"
                    Else
                        dt = _mainForm.PMFile.Database.ExecuteReader("select * from dashboard_template where CompanyID='" & SqlText(cboCompany.SelectedValue) & "' and ParentCatID=" & catID)
                        strPublishCriteria = "W2"
                        If dt.Rows.Count = 0 Then
                            If (MsgBox("You have to save this as new template. So next time you can publish the changes with only one submit." & vbCrLf & "Do you want to continue ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
                                Exit Sub
                            End If
                            strTemplateName = InputBox("Input the Template Name", "")
                            If strTemplateName.Trim = "" Then
                                MsgBox("You must fill the template name.")
                                Exit Sub
                            End If
                            strsql = "select max(TemplateID) from Dashboard_Template where companyID = '" & SqlText(cboCompany.SelectedValue) & "'"
                            dt = _mainForm.PMFile.Database.ExecuteReader(strsql)
                            If dt.Rows.Count < 1 Then
                                Err.Raise(404, , "Fail to get the latest Template ID")
                            End If
                            ' The next ID is the highest plus one, e.g. existing IDs 0 and 2 give
                            ' 3.
                            TemplateID = dt.Rows(0)(0)
                            TemplateID = TemplateID + 1
                            newTemplate = True
                            isNewTemplate = True
                        End If
                    End If
                End If
                '------------------------------------------------------------------------------------------------------

                Me.TopMost = False

                strCompanyID = cboCompany.SelectedValue

                ' If the conversion reports failure the submit ends quietly. Otherwise its result
                ' table is copied in as "Policies", with id, ParentID, Title, ShortDesc,
                ' isCategory, Content and DashboardID.
                Dim converter As New ConvertToKPIDashboard
                converter.CompanyID = strCompanyID
                converter.isNewTemplate = isNewTemplate
                converter.TemplateID = TemplateID
                converter.MainForm = _mainForm
                If Not converter.ConvertingToKPIDashboard() Then Exit Sub

                Dim dSData As New DataSet
                dSData.Tables.Add(converter.dbResult.Copy)
                dSData.Tables(0).TableName = "Policies"

                lblprogress.Text = "submiting document into KPI Dashboard ......."
                lblprogress.Refresh()
                Application.DoEvents()
                ' For an existing template, each policy row gets the DashboardID stored for its
                ' PolicyTreeID. Extra mappings add duplicate rows. The loop runs to the original
                ' row count, so appended rows are not revisited. Example: policy 5 mapped to 40
                ' and 41 keeps 40 in its row and gains a copy with 41.
                If Not isNewTemplate Then
                    Dim dtTemplMap As DataTable
                    Dim tmpdt As DataTable = dSData.Tables(0).Copy
                    Dim rr As DataRow
                    Dim dtnew As DataTable
                    Dim rownew As DataRow

                    For repCounter As Integer = 0 To tmpdt.Rows.Count - 1
                        rr = dSData.Tables(0).Rows(repCounter)
                        dtnew = _mainForm.PMFile.Database.ExecuteReader("select * from dashboard_map_tree where companyID = '" & SqlText(strCompanyID) & "' and PolicyTreeID=" & rr("id"))

                        For i = 0 To dtnew.Rows.Count - 1
                            If i = 0 Then
                                rr("DashboardID") = dtnew.Rows(i)("DashboardID")
                            Else
                                rownew = dSData.Tables(0).NewRow
                                rownew("id") = rr("id")
                                rownew("ParentID") = rr("ParentID")
                                rownew("Title") = rr("Title")
                                rownew("ShortDesc") = rr("ShortDesc")
                                rownew("isCategory") = rr("isCategory")
                                rownew("Content") = rr("Content")
                                rownew("DashboardID") = dtnew.Rows(i)("DashboardID")
                                dSData.Tables(0).Rows.Add(rownew)

                            End If
                        Next
                    Next

                    ' All of the company's mappings go with the publish request, with an empty
                    ' isNew column. After the publish call, isNew values 'Y' and 'U' in this table
                    ' drive the inserts and updates further down.
                    dtTemplMap = _mainForm.PMFile.Database.ExecuteReader("select * from dashboard_map_tree where CompanyID='" & SqlText(strCompanyID) & "'")
                    dtTemplMap.TableName = "dashboard_map_tree"
                    dtTemplMap.Columns.Add(New DataColumn("isNew", System.Type.GetType("System.String")))
                    dSData.Tables.Add(dtTemplMap.Copy)
                    dtTemplMap = Nothing
                End If

                If Not dashboardService.PublishDataInCategory(txtUser.Text.Trim, txtPwd.Text.Trim, cboCompany.SelectedValue, catID, dSData, errstr, strPublishCriteria, PMFileName, newTemplate) Then
                    Err.Raise(400, , errstr)
                End If

                ' Runs before the template insert, so a first publish still reads as new here and
                ' SelectedPolicy becomes "** ALL ** " instead of the ID list.
                If CheckIfNewPublish() Or isNewTemplate = True Then
                    lblprogress.Text = "save mapping policy ......."
                    lblprogress.Refresh()
                    Application.DoEvents()
                    If CheckIfNewPublish() Then strWhatToCompileArr = "** ALL ** "
                    strsql = "insert into DashBoard_Template (CompanyID, TemplateID , TemplateName, PublishCriteria, SelectedPolicy, ParentCatID)  " & "values ('" + SqlText(strCompanyID) + "', " & TemplateID & ", '" & SqlText(strTemplateName) & "', '" & SqlText(strPublishCriteria) & "', '" & SqlText(strWhatToCompileArr) & "', " & catID & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(strsql)

                    ' Only policy rows that have a dashboardID get a mapping row, under the
                    ' current TemplateID.
                    For Each rownew As DataRow In dSData.Tables("Policies").Rows
                        If Not IsDBNull(rownew("dashboardID")) Then
                            strsql = "insert into Dashboard_map_tree (CompanyID, TemplateID, PolicyTreeID, DashboardID) " & "values ('" + SqlText(strCompanyID) & "', " & TemplateID & ", " & rownew("ID") & ", " & rownew("dashboardID") & ") "
                            _mainForm.PMFile.Database.ExecuteNonQuery(strsql)
                        End If

                    Next
                Else
                    lblprogress.Text = "save new mapping policy ......."
                    lblprogress.Refresh()
                    Application.DoEvents()
                    Dim dtitem As DataTable
                    Dim rows() As DataRow
                    Dim rowit As DataRow

                    dtitem = dSData.Tables("dashboard_map_tree")
                    ' 'Y' adds a mapping, 'U' changes the DashboardID of an existing one, and all
                    ' other rows are left as stored.
                    rows = dtitem.Select("isNew='Y' or isNew='U'")
                    For Each rowit In rows
                        If rowit("isNew") = "Y" Then
                            strsql = "insert into Dashboard_map_tree (CompanyID, TemplateID, PolicyTreeID, DashboardID) " & "values ('" + SqlText(strCompanyID) & "', " & TemplateID & ", " & rowit("PolicyTreeID") & ", " & rowit("dashboardID") & ") "
                        Else
                            strsql = "update Dashboard_map_tree  " & "set DashboardID = " & rowit("DashboardID") & " where " & _
                                     "companyID='" & SqlText(strCompanyID) & "' and templateID = " & TemplateID & " and " & _
                                     "PolicyTreeID = " & rowit("PolicyTreeID")
                        End If
                        _mainForm.PMFile.Database.ExecuteNonQuery(strsql)

                    Next

                End If

                MsgBox("Finish submiting document", MsgBoxStyle.Information)

                isSubmitted = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If
            ' Normal end: leaves before Catch, but Finally still runs.
            Exit Sub

        Catch ex As Exception
            MsgBox("Runtime error in btnSubmit_Click." & vbCrLf & ex.Message, MsgBoxStyle.Information)
            lblprogress.Text = ""
            lblprogress.Refresh()
            Exit Sub
        Finally
            btnSubmit.Enabled = True
            If filepath.Trim <> "" Then
                If System.IO.File.Exists(filepath) Then
                    Kill(filepath)
                End If
            End If
            dashboardService = Nothing
            GC.Collect()

        End Try

    End Sub
    ''' <summary>
    ''' Prints the editor document to a temporary PDF. The output path goes into the printer's INI
    ''' settings before printing, then the call waits until the file is written. ExpFilePath is set
    ''' before anything can fail, so the caller's Finally can delete a partly written file. The
    ''' result is False when printing fails or on any exception, which is shown in a message box.
    ''' </summary>
    Private Function SaveReportAsPDF(ByRef ExpFilePath As String) As Boolean
        Dim ExpFileName As String
        Dim strTempDir As String
        Try
            ' A new GUID name gives each export its own file in the user's temp folder, so the
            ' Exists check below rarely finds anything.
            ExpFileName = Guid.NewGuid.ToString

            strTempDir = My.Computer.FileSystem.SpecialDirectories.Temp
            ExpFilePath = strTempDir & "\" & ExpFileName & ".pdf"

            If File.Exists(ExpFilePath) = True Then Kill(ExpFilePath)
            ' Without the settings file the output path cannot be set, so this throws into the
            ' Catch and returns False.
            If File.Exists(_mainForm.PDF995SettingsFile()) = False Then Throw New Exception("Setting file does not exist.")

            INIAcc.INIWrite(_mainForm.PDF995SettingsFile(), "Parameters", "Output File", ExpFilePath)
            INIAcc.INIWrite(_mainForm.PDF995SettingsFile(), "Parameters", "Product Code", "YOUR_PDF995_PRODUCT_CODE")
            INIAcc.INIWrite(_mainForm.PDF995SettingsFile(), "Parameters", "Autolaunch", "0")

            Dim myP As New System.Drawing.Printing.PrinterSettings
            Dim myPS As New System.Drawing.Printing.PageSettings

            ' Printing goes to the printer named here, in portrait, through the editor's own print
            ' call.
            myP.PrinterName = "PDF995"
            myPS.Landscape = False
            _tern1.TerSetPrinter(myP, myPS, False)
            If _tern1.TerPrint(False) Then
                CFileInfo.WaitUntilWritten(ExpFilePath)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in SaveReportAsPDF", _
            System.Windows.Forms.MessageBoxButtons.OK, _
            System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)

            Return False

        End Try
    End Function
    Private Sub btnBackCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackCategory.Click
        ActivateTab(1)
    End Sub

    ''' <summary>
    ''' Cascades a check change. The node's whole subtree takes its state and its ID is added to or
    ''' removed from the compile list. Checking also checks every ancestor. Unchecking climbs only
    ''' while no sibling is checked, e.g. with A and B checked under P, unchecking A leaves P
    ''' checked, and then unchecking B clears P. Ancestors changed this way only get their check
    ''' mark; their IDs stay as they were in the list.
    ''' </summary>
    Private Sub tcPolicy_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles tcPolicy.AfterCheck
        Try
            If Not _afterCheckDisalbled Then
                _afterCheckDisalbled = True
                Dim bln As Boolean = e.Node.Checked
                CheckOrUncheckChildNode(e.Node, bln)
                Dim nodeInfo As Policies_Manual_DotNET.PolicyTree.TNodeInfo = CType(e.Node.Tag, Policies_Manual_DotNET.PolicyTree.TNodeInfo)
                If (bln) Then
                    If Not _whatToCompileArr.Contains(nodeInfo.PolicyTreeID) Then
                        _whatToCompileArr.Add(nodeInfo.PolicyTreeID)
                    End If
                    CheckOrUncheckParentNode(e.Node, True)
                Else
                    If _whatToCompileArr.Contains(nodeInfo.PolicyTreeID) Then
                        _whatToCompileArr.RemoveAt(_whatToCompileArr.IndexOf(nodeInfo.PolicyTreeID))
                    End If
                    Dim bl As Boolean = True
                    ' A top-level node has no parent, so nothing above it changes.
                    If (Not e.Node.Parent Is Nothing) Then
                        For i As Integer = 0 To e.Node.Parent.Nodes.Count - 1
                            If e.Node.Parent.Nodes(i).Checked Then
                                bl = False
                                Exit For
                            End If
                        Next
                    Else
                        bl = False
                    End If
                    If (bl) Then
                        CheckOrUncheckParentNode(e.Node, False)
                    End If
                End If
                _afterCheckDisalbled = False
            End If
        Catch ex As Exception
            ' Resets the guard so one exception does not stop later check events being handled.
            _afterCheckDisalbled = False
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first: every descendant gets the state and its ID is added or removed without
    ''' duplicates, and each parent is expanded so the change shows.
    ''' </summary>
    Private Sub CheckOrUncheckChildNode(ByVal curNode As Node, ByVal checked As Boolean)
        For i As Integer = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = checked
            Dim nodeInfo As Policies_Manual_DotNET.PolicyTree.TNodeInfo = CType(curNode.Nodes(i).Tag, Policies_Manual_DotNET.PolicyTree.TNodeInfo)
            If (checked) Then
                If Not _whatToCompileArr.Contains(nodeInfo.PolicyTreeID) Then
                    _whatToCompileArr.Add(nodeInfo.PolicyTreeID)
                End If
            Else
                If _whatToCompileArr.Contains(nodeInfo.PolicyTreeID) Then
                    _whatToCompileArr.RemoveAt(_whatToCompileArr.IndexOf(nodeInfo.PolicyTreeID))
                End If
            End If
            CheckOrUncheckChildNode(curNode.Nodes(i), checked)
            curNode.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Checking walks up to the root. Unchecking stops at the first level where a sibling is still
    ''' checked. Callers must hold the AfterCheck guard, because this sets Checked directly.
    ''' </summary>
    Private Sub CheckOrUncheckParentNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim parentChangeEnabled As Boolean = True
        Try
            If (Not curNode.Parent Is Nothing) Then
                If checked = False Then
                    For i As Integer = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked Then
                            parentChangeEnabled = False
                            Exit For
                        End If
                    Next
                End If
                If (parentChangeEnabled) Then
                    curNode.Parent.Checked = checked
                    CheckOrUncheckParentNode(curNode.Parent, checked)
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current selection as a new template for the selected company, with the next
    ''' TemplateID, the current publish criteria and the last chosen category as ParentCatID. Policy
    ''' IDs are stored in the same ", " format as in btnSubmit_Click.
    ''' </summary>
    Private Sub btnNewTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTemplate.Click
        Dim strWhatToCompileArr As String
        Dim dt As DataTable
        Try
            strCompanyID = cboCompany.SelectedValue
            strTemplateName = InputBox("Input the Template Name", "")
            If strTemplateName.Trim = "" Then
                MsgBox("You must fill the template name.")
                Exit Sub
            End If
            strWhatToCompileArr = ""
            For Each itm As String In _whatToCompileArr
                strWhatToCompileArr &= IIf(strWhatToCompileArr.Trim.Length = 0, "", ", ") & itm
            Next

            strsql = "select max(TemplateID) from Dashboard_Template where companyID = '" & SqlText(cboCompany.SelectedValue) & "'"
            dt = _mainForm.PMFile.Database.ExecuteReader(strsql)
            If dt.Rows.Count < 1 Then
                Err.Raise(404, , "Can not verify maximum Template ID")
            End If
            TemplateID = dt.Rows(0)(0)
            TemplateID = TemplateID + 1
            strsql = "insert into DashBoard_Template (CompanyID, TemplateID , TemplateName, PublishCriteria, SelectedPolicy, ParentCatID)  " & _
                "values ('" + SqlText(strCompanyID) + "', " & TemplateID & ", '" & SqlText(strTemplateName) & "', '" & SqlText(strPublishCriteria) & "', '" & SqlText(strWhatToCompileArr) & "', " & strSavedPrevCatID & ")"

            _mainForm.PMFile.Database.ExecuteNonQuery(strsql)

        Catch ex As Exception
            MsgBox("Runtime error in btnNewTemplate_Click." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Walks the whole subtree and sets the state only on Policy-type nodes whose IDs are in the
    ''' compile list; Group and Handbook nodes are left unchanged.
    ''' </summary>
    Private Sub CheckedNode(ByVal node As Node, ByVal checked As Boolean)
        Dim nodeInfo As Policies_Manual_DotNET.PolicyTree.TNodeInfo = CType(node.Tag, Policies_Manual_DotNET.PolicyTree.TNodeInfo)
        Dim n As Node

        If nodeInfo.NodeType.ToUpper = System.Enum.GetName(GetType(Policies_Manual_DotNET.EnumNodeType), EnumNodeType.Policy).ToUpper Then
            If _whatToCompileArr.Contains(nodeInfo.PolicyTreeID) Then
                node.Checked = checked
            End If
        End If
        For Each n In node.Nodes
            CheckedNode(n, checked)
        Next

    End Sub

    ''' <summary>
    ''' Index 0 is the placeholder row and does nothing. Otherwise the dtTemplate row at the same
    ''' index applies: W1 and W2 select detail mode, and other criteria select summary. Template 0
    ''' toggles the first root off and on to reselect everything. Others clear all roots, parse
    ''' SelectedPolicy, e.g. "3, 7, 12" into 3, 7 and 12 (Convert.ToInt32 ignores the leading
    ''' spaces), and recheck matching policies.
    ''' </summary>
    Private Sub cboTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTemplate.SelectedIndexChanged
        Dim selTemplate() As String
        Dim Node As Node
        Dim intcount As Integer
        If cboTemplate.SelectedIndex > 0 Then
            Try
                Dim rr As DataRow = dtTemplate.Rows(cboTemplate.SelectedIndex)
                If rr("publishcriteria") = "W1" Or rr("publishcriteria") = "W2" Then
                    rbDetail.Checked = True
                Else
                    rbSum.Checked = True
                End If

                If rr("templateID") = 0 Then
                    tcPolicy.Nodes(0).Checked = False
                    tcPolicy.Nodes(0).Checked = True
                Else
                    For Each Node In tcPolicy.Nodes
                        Node.Checked = False
                    Next

                    selTemplate = rr("SelectedPolicy").ToString.Split(",")
                    For intcount = 0 To selTemplate.Length - 1

                        _whatToCompileArr.Add(Convert.ToInt32(selTemplate(intcount)))

                    Next
                    For Each Node In tcPolicy.Nodes
                        CheckedNode(Node, True)
                    Next
                End If

                rr = Nothing

            Catch ex As Exception
                MsgBox("Runtime error in cboTemplate_SelectedIndexChanged()" & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds every non-deleted row whose PNodeID equals pNodeID, then recurses with that row's
    ''' PolicyTreeID as the new parent. Each call scans all rows. Example: row 1 with PNodeID 0
    ''' becomes a top node, and row 2 with PNodeID 1 becomes its child. Every node starts checked
    ''' and its ID goes into the compile list, so by default everything is compiled.
    ''' </summary>
    Private Sub AddChildNodes(ByVal dt As DataTable, ByVal pNodeID As Integer, Optional ByVal parentNode As Node = Nothing)
        Dim dr As DataRow
        Dim tmpNode As Node = Nothing
        For childNodeCounter As Integer = 0 To dt.Rows.Count - 1
            dr = dt.Rows(childNodeCounter)
            If (CInt(dr("PNodeID")) = pNodeID) AndAlso Not dr("Deleted") Then
                tmpNode = New Node(dr("PolicyName"))
                Dim nodeInfo As Policies_Manual_DotNET.PolicyTree.TNodeInfo
                nodeInfo.PolicyTreeID = dr("PolicyTreeID")
                nodeInfo.NodeType = dr("NodeType")
                tmpNode.Checked = True
                _whatToCompileArr.Add(dr("PolicyTreeID"))
                tmpNode.Tag = nodeInfo

                ' NodeType is text compared case-insensitively with the enum member names to
                ' choose the icon; other types get none.
                If nodeInfo.NodeType.ToUpper = System.Enum.GetName(GetType(Policies_Manual_DotNET.EnumNodeType), EnumNodeType.Handbook).ToUpper Then
                    tmpNode.Image = _mainForm.ImagList1.Images(12)
                ElseIf nodeInfo.NodeType.ToUpper = System.Enum.GetName(GetType(Policies_Manual_DotNET.EnumNodeType), EnumNodeType.Group).ToUpper Then
                    tmpNode.Image = _mainForm.ImagList1.Images(1)
                ElseIf nodeInfo.NodeType.ToUpper = System.Enum.GetName(GetType(Policies_Manual_DotNET.EnumNodeType), EnumNodeType.Policy).ToUpper Then
                    tmpNode.Image = _mainForm.ImagList1.Images(6)
                End If

                If (parentNode Is Nothing) Then
                    tcPolicy.Nodes.Add(tmpNode)
                    tmpNode.Expand()
                Else
                    parentNode.Nodes.Add(tmpNode)
                End If

                AddChildNodes(dt, dr("PolicyTreeID"), tmpNode)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes all template and mapping rows for the company, so its next publish counts as a first
    ''' publish again.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        If (MsgBox("Do you want to remove all template for company " & cboCompany.SelectedText & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
            Exit Sub
        End If

        _mainForm.PMFile.Database.ExecuteNonQuery("delete from dashboard_template where companyID = '" & SqlText(cboCompany.SelectedValue) & "'")
        _mainForm.PMFile.Database.ExecuteNonQuery("delete from Dashboard_map_tree where companyID = '" & SqlText(cboCompany.SelectedValue) & "'")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the template chosen in listTemplate and its mappings by TemplateID, reloads both
    ''' template lists, then closes the form.
    ''' </summary>
    Private Sub btnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelected.Click
        If (MsgBox("Do you want to selected template for company " & cboCompany.SelectedText & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No) Then
            Exit Sub
        End If

        _mainForm.PMFile.Database.ExecuteNonQuery("delete from dashboard_template where companyID = '" & SqlText(cboCompany.SelectedValue) & "' and TemplateID=" & listTemplate.SelectedValue)
        _mainForm.PMFile.Database.ExecuteNonQuery("delete from Dashboard_map_tree where companyID = '" & SqlText(cboCompany.SelectedValue) & "' and TemplateID=" & listTemplate.SelectedValue)
        loadTemplate()
        Me.Close()

    End Sub

    Private Sub btnTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplate.Click
        ActivateTab(3)
    End Sub

    Private Sub btnBackToTDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackToTDoc.Click
        ActivateTab(1)
    End Sub

    ''' <summary>
    ''' Opens the link label's text through the shell's default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start(LinkLabel1.Text)
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. "Joe's" becomes
    ''' "Joe''s". Nothing becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
