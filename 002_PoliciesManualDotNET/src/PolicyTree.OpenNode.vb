Imports System.IO
Imports SubSystems.TE


Partial Public Class PolicyTree

#Region " Fields "

    'Link to the MainForm of the application

    'DataRow for the currently opened/selected Policy node

    ''' <summary>
    ''' One-shot timer: OpenPolicy enables it after loading the fields, and its Tick handler
    ''' disables it again before finishing the deferred policy work.
    ''' </summary>
    Private WithEvents _timer1 As New System.Windows.Forms.Timer

#End Region

#Region " Procedures "

    'This method is called when user clicks on the Policy node in the TreeView
    'and selects the OPEN Policy option.
    'Opens the corresponding policy and displays its Title Page as well
    'First the TextBoxes are made empty and then appropriate fields are displayed by
    'making considerations of the Product type
    Public Sub OpenPolicy(ByVal policyTreeID As Integer)
        ' The busy panel and disabled tree set here are reset in this method only when the timer
        ' is not started; otherwise _timer1_Tick restores them in its Finally block once the
        ' deferred work is done.
        Try
            _mainForm.TmpBPanel.Visible = True
            _mainForm.TreeControl1.Enabled = False
            _mainForm.SplitContainer2.Panel1Collapsed = False

            ' Clearing first keeps values of a previously opened policy from remaining when a
            ' column is NULL or no row is found.
            _mainForm.policyNoTextBox.Text = String.Empty
            _mainForm.policyTextBox.Text = String.Empty
            _mainForm.createdDateTextBox.Text = String.Empty
            _mainForm.modifiedDateTextBox.Text = String.Empty
            _mainForm.approvedByTextBox.Text = String.Empty
            _mainForm.createdByTextBox.Text = String.Empty
            _mainForm.modifiedByTextBox.Text = String.Empty

            ' Undo the read-only, coloured state that OpenHandBook and OpenHeading leave on the
            ' same editor, and empty it before the policy is loaded.
            _mainForm.Tern1.BackColor = Color.White
            _mainForm.Tern1.ReadOnlyMode = False
            _mainForm.Tern1.Data = String.Empty

            _mainForm.Tern1.SetTerFont("Arial", True)
            _mainForm.Tern1.SetTerPointSize(11, True)
            _mainForm.TernWin.SetMarginsOfAllSections(_mainForm.Tern1)

            ' The inner join means a policy with no PolicyText row returns no rows, so the fields
            ' stay empty and the timer is not started.
            Dim sSql As String = "SELECT" & _
                                 " PolicyTree.PolicyNo AS PolicyNo," & _
                                 " PolicyTree.PolicyName AS PolicyName," & _
                                 " PolicyTree.PolicyMajor AS PolicyMajor," & _
                                 " PolicyTree.PolicyMinor AS PolicyMinor," & _
                                 " PolicyTree.PolicyBuild AS PolicyBuild," & _
                                 " PolicyTree.PolicyRevision AS PolicyRevision," & _
                                 " PolicyTree.CreatedDate AS CreatedDate," & _
                                 " PolicyTree.ModifiedDate AS ModifiedDate," & _
                                 " PolicyTree.ApprovedBy AS ApprovedBy," & _
                                 " PolicyTree.CreatedBy AS CreatedBy," & _
                                 " PolicyTree.ModifiedBy AS ModifiedBy," & _
                                 " PolicyTree.StatusID AS StatusID," & _
                                 " PolicyText.Description AS Description," & _
                                 " PolicyText.Purpose AS Purpose," & _
                                 " PolicyText.Scope AS Scope," & _
                                 " PolicyText.Document AS Document," & _
                                 " PolicyText.BodyTextStyleModified AS BodyTextStyleModified" & _
                                 " FROM PolicyTree" & _
                                 " INNER JOIN PolicyText" & _
                                 " ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID" & _
                                 " WHERE PolicyTree.PolicyTreeID = " & policyTreeID

            Dim policyDataTable As DataTable
            policyDataTable = _mainForm.PMFile.Database.ExecuteReader(sSql)

            If policyDataTable.Rows.Count > 0 Then
                ' Kept in the field because _timer1_Tick reads BodyTextStyleModified from it
                ' later.
                _policyDataRow = policyDataTable.Rows(0)

                ' Text shows an empty string for NULL while Tag keeps the raw value or Nothing, so
                ' a NULL and an empty value stay distinguishable.
                _mainForm.policyNoTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("PolicyNo")), String.Empty, _policyDataRow("PolicyNo"))
                _mainForm.policyNoTextBox.Tag = _
                IIf(IsDBNull(_policyDataRow("PolicyNo")), Nothing, _policyDataRow("PolicyNo"))

                _mainForm.policyTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("PolicyName")), String.Empty, _policyDataRow("PolicyName"))
                _mainForm.policyTextBox.Tag = _
                IIf(IsDBNull(_policyDataRow("PolicyName")), Nothing, _policyDataRow("PolicyName"))

                _mainForm.createdDateTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("CreatedDate")), String.Empty, _policyDataRow("CreatedDate"))

                _mainForm.modifiedDateTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("ModifiedDate")), Nothing, _policyDataRow("ModifiedDate"))

                _mainForm.approvedByTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("ApprovedBy")), String.Empty, _policyDataRow("ApprovedBy"))
                _mainForm.approvedByTextBox.Tag = _
                IIf(IsDBNull(_policyDataRow("ApprovedBy")), Nothing, _policyDataRow("ApprovedBy"))

                _mainForm.createdByTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("CreatedBy")), String.Empty, _policyDataRow("CreatedBy"))
                _mainForm.createdByTextBox.Tag = _
                IIf(IsDBNull(_policyDataRow("CreatedBy")), Nothing, _policyDataRow("CreatedBy"))

                _mainForm.modifiedByTextBox.Text = _
                IIf(IsDBNull(_policyDataRow("ModifiedBy")), String.Empty, _policyDataRow("ModifiedBy"))
                _mainForm.modifiedByTextBox.Tag = _
                IIf(IsDBNull(_policyDataRow("ModifiedBy")), Nothing, _policyDataRow("ModifiedBy"))

                ' StatusID is 1-based and the combo index 0-based: StatusID 3 selects the third
                ' item, so the combo items must be in StatusID order.
                _mainForm.statusComboBox.SelectedIndex = _policyDataRow("StatusID") - 1
                _mainForm.statusComboBox.Tag = _policyDataRow("StatusID")

                _mainForm.tagsTextBox.Text = String.Empty
                ' Tags come back in TagOrder so the joined text and the ID list line up.
                sSql = "SELECT PolicyTreeTags.TagsID AS TagsID, Tags.TagName AS TagName FROM PolicyTreeTags "
                sSql &= "INNER JOIN Tags "
                sSql &= "ON PolicyTreeTags.TagsID = Tags.TagsID "
                sSql &= "WHERE PolicyTreeTags.PolicyTreeID = " & policyTreeID & " "
                sSql &= "ORDER BY Tags.TagOrder ASC"
                Dim policyTreeTagsDtTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sSql)
                ' Names are joined with slashes and IDs kept in Tag in the same order: rows HR (ID
                ' 3) then Safety (ID 7) give the text HR/Safety and Tag {3, 7}; no rows leave the
                ' text empty and Tag Nothing.
                If policyTreeTagsDtTable.Rows.Count > 0 Then
                    Dim tagsIDList As New ArrayList
                    For index As Integer = 0 To policyTreeTagsDtTable.Rows.Count - 1
                        If index = 0 Then
                            _mainForm.tagsTextBox.Text = policyTreeTagsDtTable.Rows(index).Item("TagName")
                        Else
                            _mainForm.tagsTextBox.Text &= "/" & policyTreeTagsDtTable.Rows(index).Item("TagName")
                        End If
                        ' CInt makes the list hold Integer IDs.
                        tagsIDList.Add(CInt(policyTreeTagsDtTable.Rows(index).Item("TagsID")))
                    Next
                    _mainForm.tagsTextBox.Tag = tagsIDList
                Else
                    _mainForm.tagsTextBox.Tag = Nothing
                End If


                _mainForm.whomToApplyTextBox.Text = String.Empty
                ' Links between this policy and employee groups, ordered by EmployeeTreeID.
                sSql = "SELECT * FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = " & policyTreeID & " ORDER BY EmployeeTreeID ASC"

                Dim policyEmployeeDtTable As DataTable
                policyEmployeeDtTable = _mainForm.PMFile.Database.ExecuteReader(sSql)

                sSql = "SELECT * FROM EmployeeTree WHERE NodeType = 'Group' ORDER BY NodeOrder ASC"
                Dim empListGroupsDtTable As DataTable
                ' Groups are read from the employee list database, not the policy file, and
                ' matched in memory below.
                empListGroupsDtTable = BradanorCommData.EmpListDb.ExecuteReader(sSql)

                Dim groupDRArray() As DataRow
                Dim groupName As String

                If policyEmployeeDtTable.Rows.Count > 0 Then
                    Dim employeeTreeIDList As New ArrayList
                    For index As Integer = 0 To policyEmployeeDtTable.Rows.Count - 1
                        ' For an EmployeeTreeID of 5 the filter is EmployeeTreeID = 5 AND Deleted
                        ' = False, so links to deleted groups or to non-group nodes find no row
                        ' and are left out of both the text and the ID list.
                        groupDRArray = empListGroupsDtTable.Select("EmployeeTreeID = " & _
                            policyEmployeeDtTable.Rows(index).Item("EmployeeTreeID") & " AND Deleted = False")

                        If groupDRArray.GetLength(0) > 0 Then
                            ' ID 1 always shows as Entire Organisation whatever its GroupName
                            ' holds.
                            If policyEmployeeDtTable.Rows(index).Item("EmployeeTreeID") = 1 Then
                                groupName = "Entire Organisation"
                            Else
                                groupName = groupDRArray(0)("GroupName").ToString
                            End If

                            If employeeTreeIDList.Count = 0 Then
                                _mainForm.whomToApplyTextBox.Text = groupName
                            Else
                                _mainForm.whomToApplyTextBox.Text &= "/" & groupName
                            End If

                            ' Unlike the tag IDs, these are stored as read from the row without
                            ' conversion to Integer.
                            employeeTreeIDList.Add(policyEmployeeDtTable.Rows(index).Item("EmployeeTreeID"))
                        End If
                    Next

                    _mainForm.whomToApplyTextBox.Tag = employeeTreeIDList
                Else
                    ' No links leave the text empty and Tag Nothing; links that all fail the group
                    ' lookup give an empty list instead.
                    _mainForm.whomToApplyTextBox.Tag = Nothing
                End If

                ' Loads major, minor, build and revision from the row; parts 1, 2, 0 and 5 display
                ' as 1.2.0.5.
                _curPolicyVersion.UpdateVersionFields(_policyDataRow)
                _mainForm.policyVersionTextBox.Text = _curPolicyVersion.PolicyMajor.ToString & "." & _
                                                    _curPolicyVersion.PolicyMinor.ToString & "." & _
                                                    _curPolicyVersion.PolicyBuild.ToString & "." & _
                                                    _curPolicyVersion.PolicyRevision.ToString

                ' The rest of the opening runs on the timer Tick after this method returns; only
                ' reached when the policy row was found.
                _timer1.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OpenPolicy", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not _timer1.Enabled Then
                _mainForm.TmpBPanel.Visible = False
                _mainForm.TreeControl1.Enabled = True
            End If
        End Try
    End Sub

    'This procedure opens the Handbook node and opens the text area only
    'and does not display the Policy fields
    Private Sub OpenHandBook()
        ' Set True only for the CPD edition; it decides whether the Prepared by paragraph is added
        ' near the end.
        Dim bSuccess As Boolean = False
        Try
            _mainForm.TmpBPanel.Visible = True
            _mainForm.TreeControl1.Enabled = False
            ' Collapses the policy fields panel, since a handbook shows only the generated page.
            _mainForm.SplitContainer2.Panel1Collapsed = True
            _tern1 = _mainForm.Tern1

            Dim compName As String

            ' The company name comes from the first row of the client details table for the CPD
            ' edition and of the company details table otherwise; an empty table raises an
            ' exception, which the Catch below reports.
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.CPD Then
                compName = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
                bSuccess = True
            Else
                compName = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
            End If

            ' Reset the editor to the default font, size and margins before building the page.
            _tern1.Data = String.Empty
            _tern1.SetTerFont("Arial", True)
            _tern1.SetTerPointSize(11, True)
            _mainForm.TernWin.SetMarginsOfAllSections(_tern1)

            ' Blank paragraphs above the company name push it down the page.
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            ' Styling follows one pattern: record the cursor before inserting a paragraph, move
            ' back to it, select the paragraph, apply the named Cover element style, then
            ' deselect.
            Dim paraStartY, paraStartX As Integer
            _tern1.GetTerCursorPos(paraStartY, paraStartX)
            _tern1.InsertTerText(compName, True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            _tern1.SetTerCursorPos(paraStartY, paraStartX, True)
            _tern1.TerSelectParaText(True)
            PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Cover", "EntityName", False)
            _tern1.DeselectTerText(True)

            _tern1.SetTerCursorPos(-1, 0, True)

            'For the PM product the Header "Policies & Procedures" should be displayed instead of "Polices Manual".
            If gbProdType = ProductType.PM Then
                ' Reuses paraStartY, so the styling block below, guarded by the same condition,
                ' styles this heading rather than the company name.
                _tern1.GetTerCursorPos(paraStartY, paraStartX)
                _tern1.InsertTerText("Policies & Procedures", True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
            End If

            Dim nodeTextParaStartY, nodeTextParaStartX As Integer
            _tern1.GetTerCursorPos(nodeTextParaStartY, nodeTextParaStartX)
            ' The selected tree node's text becomes the page title.
            _tern1.InsertTerText(_mainForm.TreeControl1.SelectedNode.Text, True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            ' The logo goes at this spot, with the four blank paragraphs after it reserving room
            ' beneath the title.
            Dim logoParaStartY, logoParaStartX As Integer
            _tern1.GetTerCursorPos(logoParaStartY, logoParaStartX)

            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            'Apply the style to the node text paragraphs
            If gbProdType = ProductType.PM Then
                _tern1.SetTerCursorPos(paraStartY, paraStartX, True)
                _tern1.TerSelectParaText(True)
                PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Cover", "NodeText", False)
                _tern1.DeselectTerText(True)
            End If

            _tern1.SetTerCursorPos(nodeTextParaStartY, nodeTextParaStartX, True)
            _tern1.TerSelectParaText(True)
            PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Cover", "NodeText", False)
            _tern1.DeselectTerText(True)

            ' The logo is inserted only when a Cover logo row exists and its Show flag is set; the
            ' file is taken from the Logo folder under the application's startup folder.
            Dim logoDataRow = Logo.GetLogoDataRow(_selectedPageStyleId, "Cover")
            If Not logoDataRow Is Nothing Then
                If logoDataRow("Show") Then
                    _tern1.SetTerCursorPos(logoParaStartY, logoParaStartX, True)
                    _tern1.SetTerParaFmt(1, True, True)
                    ' The paragraph format is set at the logo spot before the picture is inserted
                    ' there.
                    _tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & logoDataRow("FileName")), False, 0, True)
                End If
            End If

            _tern1.SetTerCursorPos(-1, 0, True)

            ' Only for the CPD edition: adds a Prepared by line from the first consultant details
            ' row, styled as PreparedBy.
            If bSuccess Then
                Dim preparedByParaStartY, preparedByParaStartX As Integer
                _tern1.GetTerCursorPos(preparedByParaStartY, preparedByParaStartX)
                _tern1.InsertTerText("Prepared by: ", True)
                _tern1.InsertTerText(GINIConsultantDetailsDtTable.Rows(0).Item("ConLong"), True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)

                _tern1.SetTerCursorPos(preparedByParaStartY, preparedByParaStartX, True)
                _tern1.TerSelectParaText(True)
                PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Cover", "PreparedBy", False)
                _tern1.DeselectTerText(True)

                _tern1.SetTerCursorPos(-1, 0, True)
            End If

            ' Default background, kept when the style has no Cover page row or its BackgroundColor
            ' is NULL or empty.
            _tern1.BackColor = Color.LightGoldenrodYellow

            Dim pageDataRow = Pages.GetPagesDataRow(_selectedPageStyleId, "Cover")
            If Not pageDataRow Is Nothing Then
                If Not IsDBNull(pageDataRow("BackgroundColor")) Then
                    If Not String.IsNullOrEmpty(pageDataRow("BackgroundColor")) Then
                        ' The stored value is a packed ARGB integer: -1 gives opaque white and
                        ' -16777216 opaque black.
                        _tern1.BackColor = Color.FromArgb(pageDataRow("BackgroundColor"))
                    End If
                End If
            End If

            ' The generated page is read-only and marked unmodified, so building it does not count
            ' as an edit.
            _tern1.ReadOnlyMode = True
            _tern1.TerSetModify(False)
            _mainForm.TernWin.PopulateStyleComboBox()
            ' Adds the Policy logo to the header area after the page body is complete.
            ShowIconLogo()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OpenHandBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the tree and hides the busy panel whether or not building failed.
            _mainForm.TmpBPanel.Visible = False
            _mainForm.TreeControl1.Enabled = True
        End Try
    End Sub

    'this procedure is called when user clicks and opens a Chapter node(for a CPD product)
    'or a Section node(for a GINI/PM product) or a Policy node
    Public Sub OpenHeading()
        ' Same construction as OpenHandBook but uses the Header entries of the page style, adds no
        ' Policies & Procedures heading and no Prepared by line, and always styles the node title.
        Try
            _mainForm.TmpBPanel.Visible = True
            _mainForm.TreeControl1.Enabled = False
            ' Policy fields are hidden, as for a handbook.
            _mainForm.SplitContainer2.Panel1Collapsed = True
            _tern1 = _mainForm.Tern1
            Dim compName As String

            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.CPD Then
                compName = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
            Else
                compName = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
            End If

            _tern1.Data = String.Empty
            _tern1.SetTerFont("Arial", True)
            _tern1.SetTerPointSize(11, True)
            _mainForm.TernWin.SetMarginsOfAllSections(_tern1)

            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            Dim paraStartY, paraStartX As Integer
            _tern1.GetTerCursorPos(paraStartY, paraStartX)
            _tern1.InsertTerText(compName, True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            _tern1.SetTerCursorPos(paraStartY, paraStartX, True)
            _tern1.TerSelectParaText(True)
            PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Header", "EntityName", False)
            _tern1.DeselectTerText(True)

            _tern1.SetTerCursorPos(-1, 0, True)

            ' paraStartY is reused here for the node title paragraph styled below.
            _tern1.GetTerCursorPos(paraStartY, paraStartX)
            _tern1.InsertTerText(_mainForm.TreeControl1.SelectedNode.Text, True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            Dim logoParaStartY, logoParaStartX As Integer
            _tern1.GetTerCursorPos(logoParaStartY, logoParaStartX)

            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)

            'Apply the style to the node text paragraphs
            _tern1.SetTerCursorPos(paraStartY, paraStartX, True)
            _tern1.TerSelectParaText(True)
            PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Header", "NodeText", False)
            _tern1.DeselectTerText(True)

            ' Logo and background come from the Header entries of the page style rather than
            ' Cover.
            Dim logoDataRow = Logo.GetLogoDataRow(_selectedPageStyleId, "Header")
            If Not logoDataRow Is Nothing Then
                If logoDataRow("Show") Then
                    _tern1.SetTerCursorPos(logoParaStartY, logoParaStartX, True)
                    _tern1.SetTerParaFmt(1, True, True)
                    _tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & logoDataRow("FileName")), False, 0, True)
                End If
            End If

            _tern1.SetTerCursorPos(-1, 0, True)
            _tern1.BackColor = Color.LightGoldenrodYellow

            Dim pageDataRow = Pages.GetPagesDataRow(_selectedPageStyleId, "Header")
            If Not pageDataRow Is Nothing Then
                If Not IsDBNull(pageDataRow("BackgroundColor")) Then
                    If Not String.IsNullOrEmpty(pageDataRow("BackgroundColor")) Then
                        _tern1.BackColor = Color.FromArgb(pageDataRow("BackgroundColor"))
                    End If
                End If
            End If

            ' Same read-only, unmodified finish as the handbook page, followed by the Policy logo.
            _tern1.ReadOnlyMode = True
            _tern1.TerSetModify(False)
            _mainForm.TernWin.PopulateStyleComboBox()
            ShowIconLogo()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OpenHeading", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _mainForm.TmpBPanel.Visible = False
            _mainForm.TreeControl1.Enabled = True
        End Try
    End Sub

    'This is the constructor of the PolicyTree class
    Public Sub New()
        ' The timer starts disabled so it fires only after OpenPolicy enables it.
        _timer1.Enabled = False
        _mergeTern = New Tern
        ' Created once and refilled for each policy OpenPolicy opens.
        _curPolicyVersion = New PolicyVersion
    End Sub

    ''' <summary>
    ''' Inserts the Policy logo, when its row exists and Show is set, into the header or footer area
    ''' of _tern1, then clears the modified flag the picture insertion would leave. It works on
    ''' _tern1, which OpenHandBook and OpenHeading assign.
    ''' </summary>
    Private Sub ShowIconLogo()
        Dim logoDataRow = Logo.GetLogoDataRow(_selectedPageStyleId, "Policy")
        If logoDataRow IsNot Nothing Then
            If logoDataRow("Show") Then
                _tern1.TerPosHdrFtrEx(0, Chr(17), 0, True)
                _tern1.SetTerParaFmt(2, True, True)
                _tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & logoDataRow("FileName")), False, 0, True)
                _tern1.TerSetModify(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finishes OpenPolicy's work once the timer fires, then ends the busy state begun there.
    ''' </summary>
    Private Sub _timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _timer1.Tick
        ' Disabled first so the handler runs once per OpenPolicy call.
        _timer1.Enabled = False

        Try
            ' When the row says the body style was changed, the flag is set and row 2 of the
            ' layout is given a height of 25 so Panel5 becomes visible.
            If _policyDataRow("BodyTextStyleModified") Then
                Me.PolicyBodyTextStyleModified = True
                _mainForm.TableLayoutPanel1.RowStyles(2).Height = 25
                _mainForm.Panel5.Visible = True
            End If

            OpenPolicyMajorFields(Nothing)
            _mainForm.TernWin.PopulateStyleComboBox()
            ShowIconLogo()
            ' Positions the editor view and gives it focus so the user can start editing the
            ' opened policy.
            _mainForm.Tern1.TerPosPage(0)
            _mainForm.Tern1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in _timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Ends the busy state begun in OpenPolicy even if the deferred work fails, and
            ' repaints the tab control.
            _mainForm.TmpBPanel.Visible = False
            _mainForm.TreeControl1.Enabled = True
            _mainForm.TabControl2.Refresh()
        End Try
    End Sub

#End Region

End Class
