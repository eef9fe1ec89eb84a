Imports System.IO
Imports SubSystems.TE
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Forms
Imports Policies_Manual_DotNET.TernWin
Imports Policies_Manual_DotNET.PolicyTree
Imports System.Threading

Partial Public Class MainForm
    Inherits DotNetMagicForm

    ''' <summary>
    ''' The PDF printer's settings file, C:\pdf995\res\pdf995.ini, unless the PDF995SettingsFile setting
    ''' points it at this machine (a path from the program's folder).
    ''' </summary>
    Friend Function PDF995SettingsFile() As String
        Return Path.Combine(Application.StartupPath, AppSetting("PDF995SettingsFile", "C:\pdf995\res\pdf995.ini"))
    End Function

    ''' <summary>
    ''' Returns False whenever the settings file is missing or any step throws, and shows the
    ''' exception text in a message box first. The same settings file path is used for all three
    ''' writes, so the PDF printer must read its output path from there when the print job runs.
    ''' </summary>
    Private Function SaveReportAsPDF(ByVal ExpFilePath As String) As Boolean
        Try
            ' This is a precondition. Without the settings file, the output path could not be
            ' passed to the printer, so the method throws at once and the Catch turns that into a
            ' message box and a False result.
            If Not File.Exists(PDF995SettingsFile()) Then
                Throw New Exception("Setting file does not exist.")
            End If
            ' Only the "Parameters" section is written: the target file path, the product code
            ' value and an "Autolaunch" value of "0". This happens before printing, so the job
            ' picks up the new path.
            INIAcc.INIWrite(PDF995SettingsFile(), "Parameters", "Output File", ExpFilePath)
            INIAcc.INIWrite(PDF995SettingsFile(), "Parameters", "Product Code", "YOUR_PDF995_PRODUCT_CODE")
            INIAcc.INIWrite(PDF995SettingsFile(), "Parameters", "Autolaunch", "0")
            ' Fresh PrinterSettings and PageSettings are built on every call. Only the printer
            ' name and portrait orientation are set here; every other setting keeps its .NET
            ' default.
            Dim ps As New System.Drawing.Printing.PrinterSettings()
            Dim ps1 As New Drawing.Printing.PageSettings
            ps.PrinterName = "PDF995"
            ps1.Landscape = False
            ' Routes Tern1's output to the PDF printer before TerPrint is called. Changing this
            ' order would send the document to whatever printer Tern1 had before.
            Tern1.TerSetPrinter(ps, ps1, False)
            If Tern1.TerPrint(False) Then
                ' Waits until the printer has written the file before reporting success. A False
                ' from TerPrint returns at once without waiting.
                CFileInfo.WaitUntilWritten(ExpFilePath)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "SaveReportAsPDF", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The three Delete Policy menu items share this handler. It asks for confirmation, deletes the
    ''' selected node from the tree, reselects its parent, and then, when the manual has been
    ''' published, removes the policy from the dashboard through DeleteDashBoard.
    ''' </summary>
    Private Sub DeleteThePolicyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteThePolicyToolStripMenuItem2.Click, DeleteThePolicyToolStripMenuItem1.Click, DeleteThePolicyToolStripMenuItem.Click
        ' Without a selection there is no node to delete and no parent to return to, so nothing
        ' happens.
        If Me.TreeControl1.SelectedNode Is Nothing Then Exit Sub
        Dim bDeletePolicy As Boolean = False
        Dim OldTreeNodeInfo As PolicyTree.TNodeInfo
        ' Published manuals get a prompt that also mentions the dashboard. Either way, only a Yes
        ' answer sets bDeletePolicy.
        If Me.isPublishedToDashboard Then
            If MessageBox.Show("Would you like to delete [" & Me.TreeControl1.SelectedNode.Text & "]" & vbCrLf & "and delete related policy in Dashboard ?", Me.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                bDeletePolicy = True
            End If
        Else
            If MessageBox.Show("Would you like to delete [" & Me.TreeControl1.SelectedNode.Text & "]?", Me.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                bDeletePolicy = True
            End If
        End If
        If bDeletePolicy Then
            ' The parent's and the policy's TNodeInfo are read from their Tags before the delete,
            ' because the selected node and its link to the parent are gone afterwards. This line
            ' assumes the selected node has a parent.
            OldTreeNodeInfo = CType(Me.TreeControl1.SelectedNode.Parent.Tag, TNodeInfo)
            Dim DeleteTreeNodeInfo As PolicyTree.TNodeInfo = CType(Me.TreeControl1.SelectedNode.Tag, TNodeInfo)
            _policyTree.DeleteThePolicyTreeNode()
            _policyTree.RefreshPolicyTree()
            ' The id of the deleted policy is cleared as the current id before the parent is
            ' selected, so it is not carried over as current.
            _policyTree.CurPolicyTreeId = 0
            _policyTree.SelectNode(OldTreeNodeInfo.PolicyTreeID)
            If Me.isPublishedToDashboard Then
                Dim sErr As String = ""
                ' The id passed here is the deleted policy's PolicyTreeID. Any dashboard errors are
                ' shown inside DeleteDashBoard, and sErr is not read afterwards.
                DeleteDashBoard(DeleteTreeNodeInfo.PolicyTreeID, False, sErr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes a policy's dashboard entries company by company. It reads the distinct CompanyIDs
    ''' from dashboard_map_tree, passes each company's mapping rows to the web service's
    ''' DeletePolicy, and deletes those rows locally only when that company reports no error. The
    ''' queries key on the PolicyTreeID passed in.
    ''' </summary>
    Private Function DeleteDashBoard(ByVal PolicyTreeID As Integer, ByVal isCategory As Boolean, ByRef sErr As String) As Boolean
        Dim rtnValue As Boolean = True
        sErr = ""
        Try
            Dim dashBoardEmail As String = Me.GetDashboardConfigValue("email")
            Dim dashBoardpwd As String = Me.GetDashboardConfigValue("pwd")
            ' If either stored credential is blank, the user is told to publish first. Exit
            ' Function then returns the function's unassigned result, False, not rtnValue.
            If dashBoardEmail.Trim = "" OrElse dashBoardpwd.Trim = "" Then
                MsgBox("No configuration to access Business Dashboard." & vbCrLf & "Please publish the entire document.")
                Exit Function
            End If
            Dim rtn As String = ""
            Dim dtCompID As DataTable = PMFile.Database.ExecuteReader("select distinct CompanyID from dashboard_map_tree where PolicyTreeID=" & _
                    PolicyTreeID)
            Dim oPapi As Policies_Manual_DotNET.kpidashboard.KPIDashBoard = New Policies_Manual_DotNET.kpidashboard.KPIDashBoard
            ' If no company maps to the id, the loop never runs, sErr stays empty and the function
            ' returns True.
            For Each drCompany As DataRow In dtCompID.Rows
                Dim errPol As String = ""
                ' The CompanyID is quoted as text with single quotes doubled. For example, O'Neil
                ' becomes 'O''Neil'.
                Dim dtPolJoin As DataTable = PMFile.Database.ExecuteReader("select * from dashboard_map_tree where companyID = '" & drCompany.Item("CompanyID").ToString().Replace("'", "''") & "'" & " and PolicyTreeID=" & _
                    PolicyTreeID)
                ' The table is given the name dashboard_map_tree and wrapped in a DataSet because
                ' DeletePolicy takes the rows as a DataSet.
                dtPolJoin.TableName = "dashboard_map_tree"
                Dim ds As New DataSet
                ds.Tables.Add(dtPolJoin)
                oPapi.DeletePolicy(dashBoardEmail, dashBoardpwd, drCompany.Item("CompanyID"), ds, isCategory, errPol)
                ' Per-company errors are joined with line breaks. For example, if company 1
                ' succeeds, company 2 fails with "x" and company 3 fails with "y", sErr becomes
                ' "Company 2 : x", a newline, then "Company 3 : y". Only company 1's mapping rows
                ' are deleted.
                If errPol.Trim <> "" Then
                    sErr = sErr & IIf(sErr.Trim = "", "", vbCrLf) & "Company " & drCompany.Item("CompanyID") & " : " & errPol
                Else
                    PMFile.Database.ExecuteNonQuery("delete from Dashboard_map_tree where companyID = '" & drCompany.Item("CompanyID").ToString().Replace("'", "''") & "'" & " and PolicyTreeID=" & _
                    PolicyTreeID)
                End If
            Next
            ' Service-reported errors are shown here but leave rtnValue True. Only an exception
            ' makes the function return False, and in that case sErr holds the exception message.
            If sErr.Trim <> "" Then
                MsgBox("Error in deleting Dashboard" & vbCrLf & sErr)
            End If
            oPapi = Nothing
        Catch ex As Exception
            sErr = ex.Message
            rtnValue = False
        End Try
        Return rtnValue
    End Function

    ''' <summary>
    ''' The three Delete Heading menu items share this handler. After confirmation, it deletes the
    ''' heading and everything under it, reselects the parent, and, for a published manual, deletes
    ''' each mapped dashboard entry of the heading one by one through DeleteHeadingPolicy.
    ''' </summary>
    Private Sub DeleteTheHeadingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTheHeadingToolStripMenuItem2.Click, DeleteTheHeadingToolStripMenuItem1.Click, DeleteTheHeadingToolStripMenuItem.Click
        If Me.TreeControl1.SelectedNode Is Nothing Then Exit Sub
        Dim bDeleteHeading As Boolean = False
        Dim OldTreeNodeInfo As PolicyTree.TNodeInfo
        Dim DeleteTreeNodeInfo As PolicyTree.TNodeInfo

        If Me.isPublishedToDashboard Then
            If MessageBox.Show("Would you like to delete [" & Me.TreeControl1.SelectedNode.Text & "]?" & vbCrLf & _
                               "All the sub headings and policies under it will be deleted." & vbCrLf & _
                               "This also will delete related policies in Dashboard", Me.ProdTitle, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                bDeleteHeading = True
            End If
        Else
            If MessageBox.Show("Would you like to delete [" & Me.TreeControl1.SelectedNode.Text & "]?" & vbCrLf & _
                               "All the sub headings and policies under it will be deleted.", Me.ProdTitle, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                bDeleteHeading = True
            End If
        End If
        If bDeleteHeading Then
            ' Both the parent's and the heading's own TNodeInfo are captured before
            ' DeleteTheHeadingTreeNode runs. The dashboard cleanup below needs the deleted
            ' heading's PolicyTreeID after the node itself is gone.
            OldTreeNodeInfo = CType(Me.TreeControl1.SelectedNode.Parent.Tag, TNodeInfo)
            DeleteTreeNodeInfo = CType(Me.TreeControl1.SelectedNode.Tag, TNodeInfo)
            _policyTree.DeleteTheHeadingTreeNode()
            _policyTree.RefreshPolicyTree()
            _policyTree.SelectNode(OldTreeNodeInfo.PolicyTreeID)
            ' The tree deletion above has already happened by this point. An early exit for
            ' missing credentials or an exception below therefore leaves the local tree changed
            ' while the dashboard and mapping rows stay as they were.
            If Me.isPublishedToDashboard Then
                Dim oPapi As Policies_Manual_DotNET.kpidashboard.KPIDashBoard = New Policies_Manual_DotNET.kpidashboard.KPIDashBoard
                Dim rtn As String = ""
                Dim PMEmail As String
                Dim PMPwd As String
                Try
                    PMEmail = Me.GetDashboardConfigValue("email")
                    PMPwd = Me.GetDashboardConfigValue("pwd")
                    If PMEmail.Trim = "" OrElse PMPwd.Trim = "" Then
                        MsgBox("No configuration to access Business Dashboard." & vbCrLf & "Please publish the entire document.")
                        Exit Sub
                    End If
                    Dim errPol As String = ""
                    Dim dtCompID As DataTable = PMFile.Database.ExecuteReader("select distinct CompanyID from dashboard_map_tree where PolicyTreeID=" & DeleteTreeNodeInfo.PolicyTreeID)
                    For Each drCompany As DataRow In dtCompID.Rows
                        errPol = ""
                        Dim dtPolJoin As DataTable = PMFile.Database.ExecuteReader("select * from dashboard_map_tree where companyID = '" & drCompany.Item("CompanyID").ToString().Replace("'", "''") & "'" & " and PolicyTreeID=" & DeleteTreeNodeInfo.PolicyTreeID)
                        ' Each mapping row is sent separately by its integer dashboardid. rtn is
                        ' passed to every call, so whatever a call leaves in it stays there for
                        ' the next call.
                        For Each drPol As DataRow In dtPolJoin.Rows
                            If oPapi.DeleteHeadingPolicy(PMEmail, PMPwd, drCompany.Item("CompanyID"), CInt(drPol.Item("dashboardid")), rtn) = False Then
                                If errPol.Trim <> "" Then
                                    rtn = rtn & IIf(rtn.Trim = "", "", vbCrLf) & "Company " & drCompany.Item("CompanyID") & " : " & errPol
                                End If
                            End If
                        Next
                        ' Unlike DeleteDashBoard, this removes a company's mapping rows after its
                        ' loop whether or not the service calls succeeded.
                        PMFile.Database.ExecuteNonQuery("delete from Dashboard_map_tree where companyID = '" & drCompany.Item("CompanyID").ToString().Replace("'", "''") & "'" & " and PolicyTreeID=" & DeleteTreeNodeInfo.PolicyTreeID)
                    Next
                    ' Whatever text has collected in rtn is shown once, after all companies have
                    ' been processed.
                    If rtn.Trim <> "" Then
                        MsgBox("Error in deleting Dashboard" & vbCrLf & rtn)
                    End If
                    oPapi = Nothing
                Catch ex As Exception
                    MsgBox("Fail while deleting Business Dashboard." & vbCrLf & ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The move works in three steps: shift the node, rebuild the tree, then reselect the moved
    ''' node by CurPolicyTreeId so the selection follows it.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuItem2.Click, MoveUpToolStripMenuItem1.Click, MoveUpToolStripMenuItem.Click
        _policyTree.MoveUpTreeNode()
        _policyTree.RefreshPolicyTree()
        _policyTree.SelectNode(_policyTree.CurPolicyTreeId)
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem2.Click, MoveDownToolStripMenuItem1.Click, MoveDownToolStripMenuItem.Click
        _policyTree.MoveDownTreeNode()
        _policyTree.RefreshPolicyTree()
        _policyTree.SelectNode(_policyTree.CurPolicyTreeId)
    End Sub

    ''' <summary>
    ''' Opens the employee picker in ApprovedBy mode and seeds it with the current names. On OK, it
    ''' rebuilds the text box from the picker's list and saves the heading info for the current
    ''' node.
    ''' </summary>
    Private Sub appByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles appByEmpListButton.Click
        Dim empListForm As ChooseEmployeeForm = New ChooseEmployeeForm
        empListForm.MainForm = Me
        empListForm.TextFieldType = ChooseEmployeeForm.FieldType.ApprovedBy
        empListForm.CurEmployeesInTxBox = Me.approvedByTextBox.Text.Trim
        If empListForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The box is cleared first, so the saved value is exactly the picker's list. For items
            ' A and B, the text becomes "A, B". An empty list saves an empty field.
            Me.approvedByTextBox.Text = String.Empty
            For X As Integer = 0 To empListForm.ListView1.Items.Count - 1
                If String.IsNullOrEmpty(Me.approvedByTextBox.Text) Then
                    Me.approvedByTextBox.Text = empListForm.ListView1.Items.Item(X).Text
                Else
                    Me.approvedByTextBox.Text = Me.approvedByTextBox.Text & ", " & empListForm.ListView1.Items.Item(X).Text
                End If
            Next
            _policyTree.SaveHeadingInfo(_policyTree.CurPolicyTreeId, False)
        End If
    End Sub

    ''' <summary>
    ''' In the demo build, Cut only enables Timer6 and returns, so no node is ever marked as cut.
    ''' The Paste handlers below do not make that check.
    ''' </summary>
    Private Sub CutNodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutNodeToolStripMenuItem.Click, CutToolStripMenuItem2.Click, CutToolStripMenuItem1.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        _policyTree.CutTreeNode()
    End Sub

    ''' <summary>
    ''' After the paste, the tree is rebuilt and the pasted node is selected by CutTreeNodeId. The
    ''' Before, After and AsChild handlers differ only in the PasteWhere value.
    ''' </summary>
    Private Sub BeforeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeToolStripMenuItem2.Click, BeforeToolStripMenuItem1.Click, BeforeToolStripMenuItem.Click
        _policyTree.PasteTreeNode(PasteWhere.Before)
        _policyTree.RefreshPolicyTree()
        _policyTree.SelectNode(_policyTree.CutTreeNodeId)
    End Sub

    Private Sub AfterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AfterToolStripMenuItem2.Click, AfterToolStripMenuItem1.Click, AfterToolStripMenuItem.Click
        _policyTree.PasteTreeNode(PasteWhere.After)
        _policyTree.RefreshPolicyTree()
        _policyTree.SelectNode(_policyTree.CutTreeNodeId)
    End Sub

    Private Sub AsChildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsChildToolStripMenuItem2.Click, AsChildToolStripMenuItem1.Click, AsChildToolStripMenuItem.Click
        _policyTree.PasteTreeNode(PasteWhere.AsChild)
        _policyTree.RefreshPolicyTree()
        _policyTree.SelectNode(_policyTree.CutTreeNodeId)
    End Sub

    ''' <summary>
    ''' Saves the open node, lets the user choose compile options in CompileHandbookForm, and then
    ''' compiles to Word (RadioButton1) or to HTML in a chosen folder (RadioButton2). When styles
    ''' were edited, the style list is refreshed and the open node may be reopened, on both the OK
    ''' and the Cancel path.
    ''' </summary>
    Private Sub compileHandbookToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles compileHandbookToolStripButton.Click
        ' The version and modified-date boxes are refreshed only when the save reports True. The
        ' compile then goes ahead either way.
        If _policyTree.SaveCurrentTreeNode(False, Nothing) Then
            _policyTree.UpdatePolicyVersionTextBoxAndModifiedDateTextBox(_policyTree.CurPolicyTreeId)
        End If
        Dim handbookForm As CompileHandbookForm = New CompileHandbookForm
        handbookForm.MainForm = Me
        If handbookForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If handbookForm.isStyleEdited Then
                PopulateStyleListToolStripComboBox()
                If handbookForm.RadioButton2.Checked = True Then
                    ' The reopen happens only when the first row of TableLayoutPanel1 has zero
                    ' height. CurPolicyTreeId is set to 0 just before OpenSelectedTreeNode, whose
                    ' argument is True here and False in the Cancel branch below.
                    If Me.TableLayoutPanel1.RowStyles.Item(0).Height = 0 Then
                        _policyTree.CurPolicyTreeId = 0
                        _policyTree.OpenSelectedTreeNode(True)
                    End If
                End If
            End If
            Dim HandbookInst As Handbook = New Handbook
            HandbookInst.MainForm = Me
            ' The dialog's selection is handed to _policyTree rather than to the Handbook
            ' instance, so it must be set before CompileAndExport or CompileToHTML runs.
            _policyTree.WhatToCompileArr = handbookForm.WhatToCompileArr
            HandbookInst.FlgUseDocFormat = handbookForm.cbUseDocFormat.Checked
            HandbookInst.isIncludeAmendment = handbookForm.chkAmendment.Checked
            HandbookInst.isAddingAmendmentVer = handbookForm.chkAmendmentVer.Checked
            If handbookForm.RadioButton1.Checked = True Then
                '**** compile to word doc ****
                HandbookInst.CompileAndExport()
            ElseIf handbookForm.RadioButton2.Checked = True Then
                FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
                ' Cancelling the folder dialog returns before the HTML compile, and it also skips
                ' disabling Page Setup.
                If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                '**** compile to html ****
                HandbookInst.CompileToHTML(Me.FolderBrowserDialog1.SelectedPath)
            End If
            ' Page Setup is disabled after any compile that gets this far, including the Word
            ' path.
            Me.PageSetupToolStripMenuItem.Enabled = False
        Else
            If handbookForm.isStyleEdited And Me.TableLayoutPanel1.RowStyles.Item(0).Height = 0 Then
                PopulateStyleListToolStripComboBox()
                _policyTree.CurPolicyTreeId = 0
                _policyTree.OpenSelectedTreeNode(False)
            End If
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The activation object may raise this event off the UI thread. BeginInvoke queues
    ''' DblChkActStatusHandler on the form's thread, so the message box and any shutdown happen
    ''' there.
    ''' </summary>
    Private Sub _activationInst_DblCheckActStatusComplete(ByVal ActivationResult As BRADANOR_Product_Activation.clsActivation.ActivationResultStatus, ByVal rtnMsg As String) Handles _activationInst.DblCheckActStatusComplete
        Me.BeginInvoke(New DblChkHandler(AddressOf DblChkActStatusHandler), ActivationResult, rtnMsg)
    End Sub

    ''' <summary>
    ''' Any result other than SUCCESS shows the message, if there is one, and then runs End, which
    ''' stops the whole application at once without the usual form closing events. SUCCESS only
    ''' shows the message.
    ''' </summary>
    Public Sub DblChkActStatusHandler(ByVal ActivationResult As BRADANOR_Product_Activation.clsActivation.ActivationResultStatus, ByVal rtnMsg As String)
        Select Case ActivationResult
            Case BRADANOR_Product_Activation.clsActivation.ActivationResultStatus.SUCCESS

                If Not String.IsNullOrEmpty(rtnMsg) Then MessageBox.Show(rtnMsg, _activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case Else
                If Not String.IsNullOrEmpty(rtnMsg) Then MessageBox.Show(rtnMsg, _activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End
        End Select
    End Sub

    ''' <summary>
    ''' Applies the font dialog's choices to the current selection in Tern1, but only on tab index
    ''' 1. It also sets PolicyBodyTextStyleModified when the face, size, bold, italic or underline
    ''' differs from what _ternWin reports.
    ''' </summary>
    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem.Click, FontContextMenuItem.Click
        Try
            If IsDemoVersion Then
                Timer6.Enabled = True
                Exit Sub
            End If

            ' Tab index 2 only shows a message when TabControl3 is on index 0, and every other tab
            ' does nothing. Read-only mode and protected text block the edit before the dialog
            ' opens.
            If Me.TabControl1.SelectedIndex = 1 Then
                If Me.Tern1.ReadOnlyMode Then
                    MessageBox.Show("This feature is not applicable in ReadOnly text.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If _isProtectedTextSelected Then
                    MessageBox.Show("This feature is not applicable in Protected Text.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                With Me.FontDialog1
                    ' The dialog is seeded only when a typeface and a positive size are known.
                    ' Otherwise it opens with its previous font, and ShowColor stays as it was.
                    ' Both tests are always evaluated because And does not short-circuit.
                    If Not String.IsNullOrEmpty(_ternWin.TypeFace) And _ternWin.FontSize > 0 Then
                        .ShowColor = True
                        .Font = New Font(_ternWin.TypeFace, _ternWin.FontSize, _ternWin.FontStyleForFontDiag)
                        .Color = _textColor
                    End If
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The face names are compared case-insensitively, so "arial" versus
                        ' "Arial" does not count as a change.
                        If String.Compare(_ternWin.TypeFace, .Font.Name, True) <> 0 Then
                            _policyTree.PolicyBodyTextStyleModified = True
                        End If
                        If (_ternWin.FontSize <> .Font.Size) Then
                            _policyTree.PolicyBodyTextStyleModified = True
                        End If
                        ' The size is rounded by CInt, which rounds halves to even. For example,
                        ' 10.5 becomes 10 and 11.5 becomes 12. Style codes 2, 4, 1 and 8 are all
                        ' cleared first, and then each is set again from the dialog, so no earlier
                        ' style lingers.
                        Tern1.SetTerFont(.Font.Name, True)
                        Tern1.SetTerPointSize(CInt(.Font.Size), True)
                        Tern1.SetTerCharStyle(2, False, True)
                        Tern1.SetTerCharStyle(4, False, True)
                        Tern1.SetTerCharStyle(1, False, True)
                        Tern1.SetTerCharStyle(8, False, True)

                        If .Font.Bold Then
                            ' FontStyleForFontDiag is compared to one style at a time. If it holds
                            ' Bold together with Italic, it equals neither value, so choosing bold
                            ' still marks the text as modified.
                            If (_ternWin.FontStyleForFontDiag <> Drawing.FontStyle.Bold) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(2, True, True)
                        Else
                            If (_ternWin.FontStyleForFontDiag = Drawing.FontStyle.Bold) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(2, False, True)
                        End If
                        If .Font.Italic Then
                            If (_ternWin.FontStyleForFontDiag <> Drawing.FontStyle.Italic) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(4, True, True)
                        Else
                            If (_ternWin.FontStyleForFontDiag = Drawing.FontStyle.Italic) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(4, False, True)
                        End If
                        If .Font.Underline Then
                            If (_ternWin.FontStyleForFontDiag <> Drawing.FontStyle.Underline) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(1, True, True)
                        Else
                            If (_ternWin.FontStyleForFontDiag = Drawing.FontStyle.Underline) Then
                                _policyTree.PolicyBodyTextStyleModified = True
                            End If
                            Tern1.SetTerCharStyle(1, False, True)
                        End If
                        ' Strikeout (code 8) and the color are applied, but they never set
                        ' PolicyBodyTextStyleModified.
                        If .Font.Strikeout Then
                            Tern1.SetTerCharStyle(8, True, True)
                        Else
                            Tern1.SetTerCharStyle(8, False, True)
                        End If
                        Tern1.SetTerColor(.Color, True)
                    End If
                End With
            ElseIf Me.TabControl1.SelectedIndex = 2 Then
                If Me.TabControl3.SelectedIndex = 0 Then
                    MessageBox.Show("This feature is not allowed in Resource Library.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "FontToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmParagraph seeded with the current alignment and the four spacing fields, then
    ''' applies the results to Tern1. The guards are the same as in the font handler: demo build,
    ''' tab index, read-only mode and protected text.
    ''' </summary>
    Private Sub ParagraphToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParagraphToolStripMenuItem.Click, ParagraphContextMenuItem.Click
        If IsDemoVersion Then
            Timer6.Enabled = True
            Exit Sub
        End If

        If Me.TabControl1.SelectedIndex = 1 Then
            If Me.Tern1.ReadOnlyMode Then
                MessageBox.Show("This feature is not applicable in ReadOnly text.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If _isProtectedTextSelected Then
                MessageBox.Show("This feature is not applicable in Protected Text.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            Dim paraAlignment As Integer = _ternWin.ParaAlignment
            ' If _ternWin reports an alignment of 0 or less, the dialog is not shown and nothing
            ' changes.
            If paraAlignment > 0 Then
                Dim paraForm As frmParagraph = New frmParagraph
                paraForm.ParaAlignment = paraAlignment
                paraForm.SpaceBefore = _spaceBefore
                paraForm.SpaceAfter = _spaceAfter
                paraForm.SpaceBetween = _spaceBetween
                paraForm.LineSpacing = _lineSpacing
                If paraForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Only an alignment change marks the body style as modified. The spacing
                    ' values are applied on every OK, even when unchanged, without setting the
                    ' flag.
                    If (paraAlignment <> paraForm.ParaAlignment) Then
                        _policyTree.PolicyBodyTextStyleModified = True
                    End If
                    Tern1.SetTerParaFmt(paraForm.ParaAlignment, True, True)
                    Tern1.TerSetParaSpacing2(paraForm.SpaceBefore, paraForm.SpaceAfter, paraForm.SpaceBetween, paraForm.LineSpacing, True)
                End If
            End If
        ElseIf Me.TabControl1.SelectedIndex = 2 Then
            If Me.TabControl3.SelectedIndex = 0 Then
                MessageBox.Show("This feature is not allowed in Resource Library.", Me.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    Private Sub newOpenPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newOpenPictureBox.Click
        ShowNewOpenPlan(0)
    End Sub

    Private Sub terminologyPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles terminologyPictureBox.Click
        OpenEditTerminology()
    End Sub

End Class
