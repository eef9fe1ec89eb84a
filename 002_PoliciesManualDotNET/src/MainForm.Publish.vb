' Publishes the selected policy tree node to the business dashboard and manages the dashboard
' settings kept in the DashBoard_Config table of the open file. The publish handler reads the
' stored email and password through GetDashboardConfigValue and looks up the companies mapped to
' the node in dashboard_map_tree. It converts the node once with ConvertToKPIDashboard and then
' sends a separate copy to each company through KPIDashBoard.UpdatePolicy.
' SaveDashboardConfigValue and CheckDashboardAuthentication work on the same table, and both the
' authentication menu handler and CheckDashboardAuthentication create it when it is absent.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Collections
Imports Microsoft.Win32

Imports System.IO
Imports mamcl
Imports SubSystems


Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Holds the side panel mode. The sidebar handlers compare against it to decide whether the
    ''' search or arrange-by inputs are reset.
    ''' </summary>
    Private Enum SearchArrangeByState
        None
        Search
        ArrangeBy
    End Enum

    Public Delegate Sub DblChkHandler(ByVal ActivationResult As BRADANOR_Product_Activation.clsActivation.ActivationResultStatus, ByVal rtnMsg As String)

    Private Sub ToolStripButtonPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPublish.Click
        ' Without the mapping table, no company can receive the policy, so the handler stops
        ' before any conversion or network call.
        If PMFile.Database.CheckIfTableExists("DashBoard_map_tree") = False Then
            MsgBox("Cannot publish this policy before publishing this handbook.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim arr As New ArrayList
        Dim p As PolicyTree.TNodeInfo = PolicyTree.CurTreeNodeInfo

        Dim strEmail As String = ""
        Dim strPwd As String = ""

        Dim c As DataTable
        arr.Add(p.PolicyTreeID)
        PolicyTree.WhatToCompileArr = arr

        strEmail = GetDashboardConfigValue("email")
        strPwd = GetDashboardConfigValue("pwd")
        ' Both credentials must be non-blank. A missing key yields an empty string from
        ' GetDashboardConfigValue, so this also covers a missing table.
        If strEmail.Trim = "" Or strPwd.Trim = "" Then
            MsgBox("No configuration to access Business Dashboard." & vbNewLine & "Please publish the entire document.")
            Exit Sub
        End If
        Dim strCompany As String
        strCompany = ""
        Dim strPublishError As String = ""

        ' Distinct company IDs give one UpdatePolicy call per company, even when a company maps
        ' the node to several dashboards.
        c = PMFile.Database.ExecuteReader("select distinct CompanyID from dashboard_map_tree where PolicyTreeID=" & PolicyTree.CurTreeNodeInfo.PolicyTreeID)
        If c.Rows.Count < 1 Then
            MsgBox("There is not any mapping information for this policy.")
            Exit Sub
        End If

        Dim j As New ConvertToKPIDashboard
        j.CompanyID = ""
        j.isNewTemplate = False
        j.TemplateID = 0
        j.MainForm = Me

        ' A failed conversion returns here, before the cursor is changed, so no cursor reset is
        ' needed.
        If j.ConvertingToKPIDashboard = False Then Exit Sub

        Dim ds As New DataSet
        Dim rri As DataRow
        Dim d As DataTable
        Dim kpi As New kpidashboard.KPIDashBoard

        Cursor = Cursors.WaitCursor
        ' Each company starts from a fresh copy of j.dbResult, so rows appended for one company
        ' never carry over into the next.
        For Each rr As DataRow In c.Rows
            ds.Tables.Clear()
            ds.Tables.Add(j.dbResult.Copy)

            ds.Tables(0).TableName = "Policies"

            d = PMFile.Database.ExecuteReader("select * from dashboard_map_tree where companyID = '" & Replace(rr("CompanyID").ToString, "'", "''") & "' and PolicyTreeID=" & PolicyTree.CurTreeNodeInfo.PolicyTreeID)

            ' The first mapping reuses row 0 and each later mapping appends a clone of row 0. For
            ' example, three mappings with dashboards 5, 8 and 9 give three rows that differ only
            ' in DashboardID. This needs dbResult to have at least one row.
            For i As Integer = 0 To d.Rows.Count - 1
                If i = 0 Then
                    ds.Tables(0).Rows(0)("DashboardID") = d.Rows(i)("DashboardID")
                Else
                    'Append new Record
                    rri = ds.Tables(0).NewRow
                    With ds.Tables(0).Rows(0)
                        rri("id") = .Item("id")
                        rri("ParentID") = .Item("ParentID")
                        rri("Title") = .Item("Title")
                        rri("ShortDesc") = .Item("ShortDesc")
                        rri("isCategory") = .Item("isCategory")
                        rri("Content") = .Item("Content")
                        rri("DashboardID") = d.Rows(i)("DashboardID")
                    End With
                    ds.Tables(0).Rows.Add(rri)
                End If
            Next

            Dim strReturn As String = ""

            ' UpdatePolicy reports a problem through strReturn. A non-blank value counts as a
            ' failure for that company, and the loop continues with the next one.
            kpi.UpdatePolicy(strEmail, strPwd, rr("CompanyID"), ds, strReturn)
            If strReturn.Trim <> "" Then
                ' Messages are joined one per line, for example "Company A: msg" followed by
                ' "Company B: msg".
                strPublishError &= IIf(strPublishError.Trim = "", "", vbNewLine) & "Company " & rr("CompanyID") & ": " & strReturn
            End If
        Next

        Cursor = Cursors.Default
        ' Reopens the node to refresh the editor. NodeType is a string, so it is compared against
        ' the enum member's name.
        If PolicyTree.CurTreeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy) Then
            PolicyTree.OpenPolicy(PolicyTree.CurTreeNodeInfo.PolicyTreeID)
        ElseIf PolicyTree.CurTreeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
            PolicyTree.OpenHeading()
        End If
        If strPublishError.Trim <> "" Then
            MsgBox("Fail to publish" & vbNewLine & strPublishError)
        Else
            MsgBox("Published")
        End If


    End Sub

    ''' <summary>
    ''' Returns the first matching value. It returns an empty string when the table or the key is
    ''' missing or when any error occurs, because the Catch swallows it. Callers treat an empty
    ''' string as not configured.
    ''' </summary>
    Public Function GetDashboardConfigValue(ByVal ConfigType As String) As String
        Dim s As String = ""    'ConfigValue
        Dim strSQL
        Dim d As DataTable = Nothing
        Try
            If PMFile.Database.CheckIfTableExists("DashBoard_Config") Then
                strSQL = "select ConfigValue from DashBoard_Config where configType = '" & Replace(ConfigType, "'", "''") & "'"
                d = PMFile.Database.ExecuteReader(strSQL)
                If d.Rows.Count > 0 Then
                    s = d.Rows(0)("Configvalue")
                End If
                d = Nothing
            End If
        Catch ex As Exception

        Finally
            d = Nothing
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Performs an upsert: it counts rows for the type, then inserts or updates. It returns False
    ''' when the table is missing or after showing an error message, and True once the statement has
    ''' run.
    ''' </summary>
    Public Function SaveDashboardConfigValue(ByVal ConfigType As String, ByVal ConfigValue As String) As Boolean
        Dim b As Boolean
        Dim strSQL As String
        Dim TotalRecord As Integer
        Dim d As DataTable = Nothing
        Try
            If PMFile.Database.CheckIfTableExists("DashBoard_Config") Then
                strSQL = "select count(*) as totrec from DashBoard_Config where configType = '" & Replace(ConfigType, "'", "''") & "'"
                TotalRecord = 0
                d = PMFile.Database.ExecuteReader(strSQL)
                If d.Rows.Count > 0 Then
                    TotalRecord = d.Rows(0)("totrec")

                End If
                If TotalRecord = 0 Then
                    'new insert
                    strSQL = "insert into DashBoard_Config (ConfigType, ConfigValue) values (" & "'" & Replace(ConfigType, "'", "''") & "', '" & Replace(ConfigValue, "'", "''") & "')"
                Else
                    strSQL = "update DashBoard_Config set ConfigValue = '" & Replace(ConfigValue, "'", "''") & "' where configtype = '" & Replace(ConfigType, "'", "''") & "'"
                End If
                PMFile.Database.ExecuteNonQuery(strSQL)
                b = True
            End If

        Catch ex As Exception
            MsgBox("Fail to save Dashboard configuration." & vbNewLine & ex.Message)
        Finally
            d = Nothing
        End Try

        Return b
    End Function

    ''' <summary>
    ''' Returns True only when the mapping table exists and holds at least one row with TemplateID
    ''' 0. A missing table or any error gives False.
    ''' </summary>
    Private Function isPublishedToDashboard() As Boolean    'TemplateID = 0
        Dim b As Boolean = True
        Dim d As DataTable = Nothing
        Try
            If PMFile.Database.CheckIfTableExists("Dashboard_map_tree") Then
                d = PMFile.Database.ExecuteReader("select * from Dashboard_map_tree where TemplateID=0")
                If d.Rows.Count < 1 Then
                    b = False
                End If

            Else
                b = False
            End If
        Catch ex As Exception
            MsgBox("Runtime error in " & vbNewLine & ex.Message)
            b = False
        End Try
        d = Nothing
        Return b
    End Function

    Private Sub BRADANORDashboardAuthenticationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BRADANORDashboardAuthenticationToolStripMenuItem.Click
        Dim f As frmDashboardAuthentication
        If PMFile.Database.CheckIfTableExists("DashBoard_Config") = False Then
            ' The primary key on ConfigType allows one value per setting, which matches the
            ' insert-or-update logic in SaveDashboardConfigValue. Types are limited to 15
            ' characters and values to 200.
            PMFile.Database.ExecuteNonQuery("create table DashBoard_Config (ConfigType Text(15), ConfigValue Text(200), CONSTRAINT PrimaryKey PRIMARY KEY(ConfigType)  )")
        End If

        f = New frmDashboardAuthentication

        Try
            f.MainForm = Me
            f.ShowDialog(Me)
        Catch ex As Exception
            MsgBox("Runtime error in BRADANORDashboardAuthenticationToolStripMenuItem_Click()." & vbNewLine & ex.Message)
        End Try
        f = Nothing
    End Sub

    Private Sub WebApprovalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebApprovalToolStripMenuItem.Click
        ' The dialog opens only after the admin password check passes.
        If Not Me.isValidAdminPassword Then
            Exit Sub
        End If
        Dim f As frmWebApprovalActivation
        f = New frmWebApprovalActivation
        Try
            f.MainForm = Me
            f.ShowDialog(Me)
        Catch ex As Exception
            MsgBox("Runtime error in WebApprovalToolStripMenuItem_Click()." & vbNewLine & ex.Message)
        End Try
        f = Nothing
    End Sub

    ''' <summary>
    ''' Decrypts the settings INI to a GUID-named temporary file, reads the WebApproval entry
    ''' (default "No") and deletes the file. The result is True only for "yes", after trimming and
    ''' ignoring case. Any failure gives False.
    ''' </summary>
    Public Function IsWebApprovalActivated() As Boolean
        Dim rtn As Boolean = False
        Try
            Dim guidID As String = ""
            Dim strWebApproval As String = ""
            guidID = System.Guid.NewGuid.ToString
            If clsCommonMod.DecryptFile(IO.Path.Combine(CommonAppDataProductDir, PSettingsINIFileName), IO.Path.Combine(Decrypted_FileDir, guidID & ".ini")) = False Then
                Throw New Exception("File Decryption failed!")
            End If
            strWebApproval = INIAcc.INIRead(IO.Path.Combine(Decrypted_FileDir, guidID & ".ini"), "Application Info", "WebApproval", "No")
            If IO.File.Exists(IO.Path.Combine(Decrypted_FileDir, guidID & ".ini")) Then
                Kill(IO.Path.Combine(Decrypted_FileDir, guidID & ".ini"))
            End If

            rtn = IIf(strWebApproval.Trim.ToLower = "yes", True, False)
        Catch ex As Exception

        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' The ByRef outputs are cleared first, then filled from storage. The dialog is shown when
    ''' either credential is blank or TotalCompany reports more than one company. On OK, the
    ''' dialog's user, password and company replace the outputs. On cancel, the method returns with
    ''' the values already loaded.
    ''' </summary>
    Public Sub CheckDashboardAuthentication(ByRef strEmail As String, ByRef strPwd As String, ByRef strCompany As String)

        strEmail = ""
        strPwd = ""
        strCompany = ""

        If PMFile.Database.CheckIfTableExists("DashBoard_Config") = False Then
            PMFile.Database.ExecuteNonQuery("create table DashBoard_Config (ConfigType Text(15), ConfigValue Text(200), CONSTRAINT PrimaryKey PRIMARY KEY(ConfigType)  )")

        End If

        strEmail = GetDashboardConfigValue("email")
        strPwd = GetDashboardConfigValue("pwd")

        Dim f As frmDashboardAuthentication
        f = New frmDashboardAuthentication
        f.MainForm = Me

        Dim b As Boolean = False

        If strEmail.Trim = "" Or strPwd.Trim = "" Then
            b = True
        Else
            Dim c As Object
            c = frmDashboardAuthentication.TotalCompany(strEmail, strPwd, strCompany)
            ' c is an Object, so this comparison is late-bound. A count of 0 or 1 skips the
            ' dialog.
            If c > 1 Then
                b = True
            End If
        End If

        If b = True Then

            If f.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            strEmail = f.User
            strPwd = f.Password
            strCompany = f.CompanyID
        End If
        f = Nothing

    End Sub

    Private Sub ToolStripBtnParagraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnParagraph.Click
        Tern1.TerCommand(692)
    End Sub

    Private Sub UpdateResourceFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateResourceFolderToolStripMenuItem.Click
        ' update Info Inside Resource Folder
        Dim f As New GenerateResRtfFilesForm
        f.MainForm = Me
        ' The flag is set before ShowDialog so the form starts in resource-folder update mode.
        f.isUpdateResourceFolder = True
        f.ShowDialog()

    End Sub
End Class
