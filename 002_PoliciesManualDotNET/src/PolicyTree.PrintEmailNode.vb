Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data.OleDb
Partial Public Class PolicyTree


    ''' <summary>
    ''' Appends one tree node to the document in Tern1, or writes one HTML file in HTML mode.
    ''' Handbook and group nodes get a title page, and policies get titled label and value blocks.
    ''' Level -1 marks the top node, and levels 0 to 8 map to heading1 to heading9. Every position
    ''' the method remembers is read back from the editor's cursor after inserting text, so the
    ''' order of insertions matters.
    ''' </summary>
    Private Sub PrintTreeNode2(ByVal treeNodeDtRow As DataRow, ByVal level As Int32, ByVal selPageStyleId As Integer)
        Dim lcol1 As Integer
        Dim ecol As Integer
        Dim lline1 As Integer
        Dim eline As Integer
        Dim fileExt As String

        Dim lnNLMark As Integer
        Dim colNLMark As Integer
        Dim clientLogoLine As Integer
        Dim clientLogoCol As Integer

        Dim addPreparedBy As Boolean = False
        Dim useHTMLAdjustments As Boolean

        'a page style id above 1000 marks text generated from HTML
        useHTMLAdjustments = False
        ' Example: an id of 1003 becomes page style 3, with useHTMLAdjustments set so that stored
        ' rich text keeps its own formatting instead of getting BodyText applied.
        If selPageStyleId > 1000 Then
            selPageStyleId = selPageStyleId - 1000
            useHTMLAdjustments = True
        End If

        Dim lnTOC1 As Integer
        Dim lnTOC2 As Integer
        Dim colTOC1 As Integer
        Dim colTOC2 As Integer
        Dim bDefaultHeader As Boolean
        Dim headerSectId As Integer
        Dim numSections As Integer
        Dim leftM As Integer
        Dim topM As Integer
        Dim versionNo As String
        Dim idxNextDetLoc As Integer
        Dim colPolicyTitleBegin As Integer
        Dim linePolicyTitleBegin As Integer
        Dim lineSentence As String
        Dim charSentence() As Integer
        Dim createdDate As Date
        Dim modifiedDate As Date
        Dim modifiedBy As String
        Dim createdBy As String
        Dim approvedBy As String
        Dim procedure As String
        Dim purpose As String
        Dim scope As String
        Dim statusText As String
        Dim idxNextStatus As Integer
        Dim policyNo As String
        Dim policyName As String
        Dim description As String
        Dim coverDataRow As DataRow
        Dim emptyPolicyField As Boolean
        Dim jointPolicyTags() As DataRow
        Dim policyTags As String

        Try
            ' Ampersands are doubled because a Windows Forms label would otherwise treat a single
            ' & as a mnemonic marker and hide it.
            _progressBarForm.Label1.Text = "Compiling " & treeNodeDtRow("PolicyName").ToString.Replace("&", "&&") & "..."
            _progressBarForm.Label1.Refresh()
            Dim nodeType As String
            nodeType = treeNodeDtRow("NodeType")

            ' In HTML mode every node becomes its own document. The editor is emptied, recoloured,
            ' made writable and reset to Arial 11, and its margins, numbering, heading, field and
            ' normal styles are rebuilt. This way each saved page carries the same styles the
            ' field and heading calls below rely on.
            If _handBook.ToHtml = True Then
                _mainForm.Tern1.Data = String.Empty
                _mainForm.Tern1.BackColor = Drawing.Color.White
                _mainForm.Tern1.ReadOnlyMode = False
                _mainForm.Tern1.SetTerFont("Arial", True)
                _mainForm.Tern1.SetTerPointSize(11, True)
                _mainForm.TernWin.SetMarginsOfAllSections(_mainForm.Tern1)
                numSections = _mainForm.TernWin.EditListNumbering
                _mainForm.TernWin.EditHeadingStyle(-1)
                _mainForm.TernWin.EditFieldStyle(selPageStyleId)
                _mainForm.TernWin.EditNormalStyle()
            End If

            ' Node types are matched case-insensitively against the enum member names, so the
            ' NodeType column must hold the name text, such as Handbook or Group. Handbook and
            ' group nodes open with a title page.
            If String.Compare(nodeType, _
            [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
            String.Compare(nodeType, _
            [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then
                ' Five blank lines push the entity name down the page; five more follow it before
                ' the node title.
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)

                ' In the Pro edition the first client row's entity name is printed and a "Prepared
                ' by" line is requested; other editions print the first company row's entity name.
                ' Either table needs at least one row, otherwise Rows(0) throws and the Catch
                ' block reports it. versionNo only holds the entity name here; for policies it is
                ' later reused for the dotted version.
                If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Pro Then
                    'client name will be printed at top level so get the client name
                    versionNo = PMClientDetailsDtTable.Rows(0)("BusiEntityName")
                    'set flag so that the consultant who prepared the manual is added for the client
                    addPreparedBy = True
                Else
                    versionNo = GINICompanyDetailsDtTable.Rows(0)("BusiEntityName")
                End If

                ' The start of the name line is remembered so the cursor can return to it after
                ' the trailing blank lines, then select and style only that paragraph.
                _mainForm.Tern1.GetTerCursorPos(lnNLMark, colNLMark)
                _mainForm.Tern1.InsertTerText(versionNo, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(lnNLMark, colNLMark, True)

                _mainForm.Tern1.TerSelectParaText(True)
                If (String.Compare(nodeType, _
                            [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0) Then
                    ' The Cover page style row supplies the page background colour as an ARGB
                    ' integer. Null or empty values leave the background unchanged, and a missing
                    ' row skips the colour entirely.
                    coverDataRow = Pages.GetPagesDataRow(selPageStyleId, "Cover")
                    If Not coverDataRow Is Nothing Then
                        If Not IsDBNull(coverDataRow("BackgroundColor")) AndAlso _
                        Not String.IsNullOrEmpty(coverDataRow("BackgroundColor")) Then
                            _mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(coverDataRow("BackgroundColor")))
                        End If
                    End If
                    ' The entity name is styled from the Cover section for a handbook and from the
                    ' Header section for a group. Both use the EntityName area.
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "EntityName", False)
                ElseIf (String.Compare(nodeType, _
                            [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0) Then
                    coverDataRow = Pages.GetPagesDataRow(selPageStyleId, "Header")
                    If Not coverDataRow Is Nothing Then
                        If Not IsDBNull(coverDataRow("BackgroundColor")) AndAlso _
                        Not String.IsNullOrEmpty(coverDataRow("BackgroundColor")) Then
                            _mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(coverDataRow("BackgroundColor")))
                        End If
                    End If
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "EntityName", False)
                End If
                ' Deselecting and then moving the cursor with (-1, 0) is the closing step after
                ' every styled block in this method, so that later text is not inserted into the
                ' selected range.
                _mainForm.Tern1.DeselectTerText(True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            Else
                'we always insert a section break only for policies
                ' before we were having 2 section breaks for top level nodes,
                'the group and handbook node.
                _mainForm.Tern1.TerGetSectInfo(headerSectId, leftM, bDefaultHeader, topM)
                _mainForm.Tern1.TerSectBreak(True)
                _mainForm.Tern1.TerSetSectOrient(1, True)
                _mainForm.Tern1.TerSetSectEx(headerSectId, leftM, 1, 0)
            End If

            ' Only the PM product prints a "Policies & Procedures" line above the handbook title.
            ' Its start is remembered so that it gets the same Cover NodeText style as the title
            ' later on.
            If (String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 AndAlso _
                gbProdType = ProductType.PM) Then
                _mainForm.Tern1.GetTerCursorPos(linePolicyTitleBegin, colPolicyTitleBegin)
                _mainForm.Tern1.InsertTerText("Policies & Procedures", True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If
            ' lnTOC1 and colTOC1 mark the start of the node's name, which is where the heading
            ' style and cover/header/title styles are applied from the block starting at the level
            ' check. The policy branch later reuses the same variables for each field label.
            _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
            _mainForm.Tern1.InsertTerText(treeNodeDtRow("PolicyName").ToString, True)

            ' On title pages, three blank lines are left under the name and the position after
            ' them is saved as the logo spot, followed by four more. The logo is inserted there
            ' later, once the heading styles have been applied.
            If (String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
                String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0) Then
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.GetTerCursorPos(clientLogoLine, clientLogoCol)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If

            If (String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0) Then
                ' addPreparedBy is only set in the Pro edition, so the consultant's name line
                ' appears only on a Pro handbook cover. It uses the Cover PreparedBy style.
                If (addPreparedBy) Then
                    _mainForm.Tern1.GetTerCursorPos(lnNLMark, colNLMark)
                    _mainForm.Tern1.InsertTerText("Prepared by: ", True)
                    _mainForm.Tern1.InsertTerText(GINIConsultantDetailsDtTable.Rows(0)("ConLong"), True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(lnNLMark, colNLMark, True)
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "PreparedBy", False)
                    _mainForm.Tern1.DeselectTerText(True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                End If
            End If

            If (String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
                String.Compare(nodeType, _
                [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0) Then
                'the insert page break causes another TOC item to be displayed
                If level = -1 And Not _handBook.ToHtml Then
                    'set section properties for Table Of Contents
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.TerSectBreak(True)
                    _mainForm.Tern1.TerSetSectOrient(1, True)
                    _mainForm.Tern1.TerGetSectInfo(numSections, leftM, bDefaultHeader, topM)
                    _mainForm.Tern1.TerSetSectEx(numSections, leftM, 1, 1)
                    _mainForm.Tern1.GetTerCursorPos(lnNLMark, colNLMark)
                    _mainForm.Tern1.InsertTerText("Table of Contents", True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    ' The position after the heading and its three blank lines is recorded: the
                    ' TOC goes in there, before the second section break.
                    _mainForm.Tern1.GetTerCursorPos(_tocBeginLine, _tocBeginCol)

                    _mainForm.Tern1.TerSectBreak(True)
                    _mainForm.Tern1.TerSetSectOrient(1, True)
                    _mainForm.Tern1.TerGetSectInfo(numSections, leftM, bDefaultHeader, topM)
                    'change page border, paper size to portrait again from landscape
                    _mainForm.Tern1.TerSetSectEx(numSections, leftM, 1, 1)

                    _mainForm.Tern1.SetTerCursorPos(lnNLMark, colNLMark, True)
                    _mainForm.Tern1.TerSelectParaText(True)

                    'font size is set to default to 15 instead of 12
                    'so set it to 15 since default is more, change
                    'it back
                    _mainForm.Tern1.SetTerPointSize(15, True)
                    ' The heading paragraph gets 15 points, the same paragraph format the logo
                    ' calls use, character style 2 and a red colour, all applied to the selected
                    ' paragraph.
                    _mainForm.Tern1.SetTerParaFmt(1, 1, True)
                    _mainForm.Tern1.SetTerCharStyle(2, True, True)
                    _mainForm.Tern1.SetTerColor(Color.Red, True)
                    _mainForm.Tern1.DeselectTerText(True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                    ' The page break goes at the start of the recorded TOC line, so everything
                    ' printed after the contents heading starts on a new page.
                    _mainForm.Tern1.SetTerCursorPos(_tocBeginLine, 0, True)

                    _mainForm.Tern1.TerPageBreak(True)
                Else
                    ' Nested groups and handbook or group nodes in HTML mode just get a blank
                    ' line, a page break and another blank line, so the next content starts on a
                    ' fresh page.
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.TerPageBreak(True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                End If
            Else
                ' A policy title is followed by three blank lines before its field blocks.
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If
            ' Heading styles cover levels -1 to 8 only. Level -1 uses HandbookStyle, and otherwise
            ' "heading" is joined with level + 1, because + binds tighter than &: level 2 gives
            ' "heading3". Nodes at level 9 or deeper get no heading and none of the cover, header
            ' or title styling.
            If (level < 9) Then
                _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                If (level = -1) Then
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.HeadingIdCol("HandbookStyle"), True)
                Else
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.HeadingIdCol("heading" & level + 1), True)
                End If
                'change this to page style cover for entity name and company logo
                If (String.Compare(nodeType, _
                    [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0) Then
                    ' The handbook title is styled with Cover NodeText after its heading style, so
                    ' the page style's font settings take priority over the heading's.
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "NodeText", False)
                    _mainForm.Tern1.DeselectTerText(True)
                    If gbProdType = ProductType.PM Then
                        _mainForm.Tern1.SetTerCursorPos(linePolicyTitleBegin, colPolicyTitleBegin, True)
                        _mainForm.Tern1.TerSelectParaText(True)
                        PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "NodeText", False)
                        ' use same font style as other policy manual products
                        _mainForm.Tern1.DeselectTerText(True)
                    End If
                    'add logo if needed only for handbook level node
                    coverDataRow = Logo.GetLogoDataRow(selPageStyleId, "Cover")
                    If Not coverDataRow Is Nothing Then
                        If CType(coverDataRow("Show"), Boolean) Then
                            'add logo
                            _mainForm.Tern1.SetTerCursorPos(clientLogoLine, clientLogoCol, True)

                            'center the picture
                            _mainForm.Tern1.SetTerParaFmt(1, 1, True)
                            _mainForm.Tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & coverDataRow("FileName")), Nothing, 0, True)
                        End If
                    End If
                ElseIf (String.Compare(nodeType, _
                    [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0) Then
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "NodeText", False)
                    _mainForm.Tern1.DeselectTerText(True)
                    ' Groups take their logo from the Header row instead of Cover, and use the
                    ' same saved spot and insertion steps as the handbook.
                    coverDataRow = Logo.GetLogoDataRow(selPageStyleId, "Header")
                    If Not coverDataRow Is Nothing Then
                        If CType(coverDataRow("Show"), Boolean) Then
                            'add logo
                            _mainForm.Tern1.SetTerCursorPos(clientLogoLine, clientLogoCol, True)

                            'center the picture
                            _mainForm.Tern1.SetTerParaFmt(1, 1, True)
                            _mainForm.Tern1.TerInsertPictureFile(Path.Combine(Application.StartupPath, "Logo\" & coverDataRow("FileName")), Nothing, 0, True)
                        End If

                    End If
                Else
                    ' Policy titles use the Policy section's PolicyTitle area.
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "PolicyTitle", False)
                    _mainForm.Tern1.DeselectTerText(True)
                End If
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            End If


            If (String.Compare(nodeType, _
                    [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0) Then
                'We want to make sure that whatever is entered is printed as such
                'fields of policy tree not inserted like in polcmnt and polinsert tables.
                Dim idxCreatedDate As String
                ' The label text for every field and detail comes from Terminology, so the printed
                ' captions follow those configured names rather than fixed words.
                idxCreatedDate = Terminology.CreatedDate
                Dim idxModifiedDate As String
                idxModifiedDate = Terminology.ModifiedDate
                Dim idxCreatedBy As String
                idxCreatedBy = Terminology.CreatedBy
                Dim idxModifiedBy As String
                idxModifiedBy = Terminology.ModifiedBy
                Dim idxApprovedBy As String
                idxApprovedBy = Terminology.ApprovedBy
                Dim policyStatus As String
                policyStatus = Terminology.Status
                _curPolicyVersion.UpdateVersionFields(treeNodeDtRow)
                versionNo = _curPolicyVersion.PolicyMajor.ToString & "." & _
                _curPolicyVersion.PolicyMinor.ToString & "." & _
                _curPolicyVersion.PolicyBuild.ToString & "." & _
                _curPolicyVersion.PolicyRevision.ToString
                ' Unlike the text fields below, these columns are converted without a DBNull
                ' guard. A null date, name or StatusID fails conversion and ends the node in the
                ' Catch block.
                createdDate = treeNodeDtRow("CreatedDate")
                modifiedDate = treeNodeDtRow("ModifiedDate")
                createdBy = treeNodeDtRow("CreatedBy")
                modifiedBy = treeNodeDtRow("ModifiedBy")
                approvedBy = treeNodeDtRow("ApprovedBy")
                idxNextStatus = treeNodeDtRow("StatusID")
                statusText = Status.GetSingular(idxNextStatus)
                ' Null columns become empty strings, so every later insert and trim works on a
                ' non-null string.
                policyNo = IIf(IsDBNull(treeNodeDtRow("PolicyNo")), "", treeNodeDtRow("PolicyNo")).ToString()
                policyName = IIf(IsDBNull(treeNodeDtRow("PolicyName")), "", treeNodeDtRow("PolicyName")).ToString()
                description = IIf(IsDBNull(treeNodeDtRow("Description")), "", treeNodeDtRow("Description")).ToString()
                purpose = IIf(IsDBNull(treeNodeDtRow("Purpose")), "", treeNodeDtRow("Purpose")).ToString()
                scope = IIf(IsDBNull(treeNodeDtRow("Scope")), "", treeNodeDtRow("Scope")).ToString()

                ' The Description, Purpose and Scope blocks are printed together or not at all.
                ' Example: a filled description with a blank or whitespace-only purpose skips all
                ' three.
                If String.IsNullOrEmpty(description.Trim()) Or _
                    String.IsNullOrEmpty(purpose.Trim()) Or _
                    String.IsNullOrEmpty(scope.Trim()) Then
                    emptyPolicyField = True
                Else
                    emptyPolicyField = False
                End If

                ' The procedure comes from the Document column and is always printed, even when it
                ' is empty.
                procedure = IIf(IsDBNull(treeNodeDtRow("Document")), "", treeNodeDtRow("Document")).ToString()
                'get the policy tags into one string
                policyTags = String.Empty
                ' The filter is built by joining the PolicyTreeID value into the expression.
                ' Example: a policy with tags Safety and HR gives "Safety/HR", in the row order
                ' Select returns. No matching rows leaves policyTags empty.
                jointPolicyTags = _jointTags.Select("PolicyTreeID = " & treeNodeDtRow("PolicyTreeID"))

                For idxNextDetLoc = 0 To jointPolicyTags.GetLength(0) - 1
                    If idxNextDetLoc = 0 Then
                        policyTags = jointPolicyTags(idxNextDetLoc)("TagName").ToString
                    Else
                        policyTags = policyTags & "/" & jointPolicyTags(idxNextDetLoc)("TagName").ToString
                    End If
                Next


                'the details can be printed after the policy header,
                'after the policy reference or after the procedure
                If _detailsLoc = Handbook.DetailsLoc.AfterPolicyHeader Then
                    PrintDetailFields(idxCreatedBy, createdBy, idxModifiedBy, modifiedBy, idxApprovedBy, approvedBy, _
                    idxCreatedDate, createdDate, idxModifiedDate, modifiedDate, policyStatus, statusText, _
                    versionNo, policyTags)
                End If
                ' Each field is printed as a label line followed by two blank lines. lnTOC2 is
                ' taken after the label's line break, so the cursor goes back there and the value
                ' lands between the label and the trailing blank line.
                _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                _mainForm.Tern1.InsertTerText(Terminology.PolicyRef, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)
                _mainForm.Tern1.InsertTerText(policyNo, True)
                _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                ' The selection runs from the value's start to the cursor after insertion, so only
                ' the value gets BodyText. The label paragraph is given the field style
                ' separately.
                _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                _mainForm.Tern1.DeselectTerText(True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                'This is field style
                _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                If _detailsLoc = Handbook.DetailsLoc.AfterPolicyRef Then
                    PrintDetailFields(idxCreatedBy, createdBy, idxModifiedBy, modifiedBy, idxApprovedBy, approvedBy, _
                    idxCreatedDate, createdDate, idxModifiedDate, modifiedDate, policyStatus, statusText, _
                    versionNo, policyTags)
                End If
                ' The policy name is printed as its own labelled field, in the same way as the
                ' reference number.
                _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                _mainForm.Tern1.InsertTerText(Terminology.Policy, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)
                _mainForm.Tern1.InsertTerText(policyName, True)
                _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                _mainForm.Tern1.DeselectTerText(True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                If Not emptyPolicyField Then
                    _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                    _mainForm.Tern1.InsertTerText(Terminology.Description, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)

                    ' Description, purpose, scope and procedure hold rich text, so they go through
                    ' InsertRtfBuf instead of plain insertion.
                    _mainForm.Tern1.InsertRtfBuf(description, -1, -1, True)
                    'we need to check if the last line has only one character since there is a funny bug in
                    'the insertRtfBuf wherein if any line has only the 3 characters that html adds like
                    '<p...></p>
                    'then in the dll front end only the first character is inserted in that html line.
                    'In that case the stray character is deleted again.
                    _mainForm.Tern1.GetTerCursorPos(lline1, lcol1)
                    _mainForm.Tern1.TerGetLine(lline1, lineSentence, charSentence)
                    ' Only the line at the cursor after insertion is checked; a line of zero or
                    ' one characters gets the cleanup command, and longer lines are left as they
                    ' are.
                    If lineSentence.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If

                    _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                    _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                    'apply body style only to the text if it not html generated, in that case don't change style
                    If Not useHTMLAdjustments Then
                        PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                    End If
                    _mainForm.Tern1.DeselectTerText(True)

                    ' After the value is styled, the label paragraph is turned into a field style
                    ' paragraph, the same as for the reference and name fields.
                    _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                    _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                    _mainForm.Tern1.InsertTerText(Terminology.Purpose, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)

                    ' Purpose follows the same insert, clean-up, style and label steps as the
                    ' description.
                    _mainForm.Tern1.InsertRtfBuf(purpose, -1, -1, True)

                    'we need to check if the last line has only one character since there is a funny bug in
                    'the insertRtfBuf wherein if any line has only the 3 characters that html adds like
                    '<p...></p>
                    'then in the dll front end only the first character is inserted in that html line.
                    'In that case the stray character is deleted again.
                    _mainForm.Tern1.GetTerCursorPos(lline1, lcol1)
                    _mainForm.Tern1.TerGetLine(lline1, lineSentence, charSentence)
                    If lineSentence.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If

                    _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                    _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                    'apply body style only to the text if it not html generated, in that case don't change style
                    If Not useHTMLAdjustments Then
                        PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                    End If
                    _mainForm.Tern1.DeselectTerText(True)

                    _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                    _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                    _mainForm.Tern1.InsertTerText(Terminology.Scope, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)

                    ' Scope is the last of the three optional blocks and uses the same sequence.
                    _mainForm.Tern1.InsertRtfBuf(scope, -1, -1, True)

                    'we need to check if the last line has only one character since there is a funny bug in
                    'the insertRtfBuf wherein if any line has only the 3 characters that html adds like
                    '<p...></p>
                    'then in the dll front end only the first character is inserted in that html line.
                    'In that case the stray character is deleted again.
                    _mainForm.Tern1.GetTerCursorPos(lline1, lcol1)
                    _mainForm.Tern1.TerGetLine(lline1, lineSentence, charSentence)
                    If lineSentence.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If

                    _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                    _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                    'apply body style only to the text if it not html generated, in that case don't change style
                    If Not useHTMLAdjustments Then
                        PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                    End If
                    _mainForm.Tern1.DeselectTerText(True)

                    _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                End If

                ' The procedure block is printed whatever emptyPolicyField says, with the same
                ' label, rich text and styling steps.
                _mainForm.Tern1.GetTerCursorPos(lnTOC1, colTOC1)
                _mainForm.Tern1.InsertTerText(Terminology.Procedure, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.GetTerCursorPos(lnTOC2, colTOC2)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC2, colTOC2, True)
                _mainForm.Tern1.InsertRtfBuf(procedure, -1, -1, True)
                'we need to check if the last line has only one character since there is a funny bug in
                'the insertRtfBuf wherein if any line has only the 3 characters that html adds like
                '<p...></p>
                'then in the dll front end only the first character is inserted in that html line.
                'In that case the stray character is deleted again.
                _mainForm.Tern1.GetTerCursorPos(lline1, lcol1)
                _mainForm.Tern1.TerGetLine(lline1, lineSentence, charSentence)
                If lineSentence.Length < 2 Then
                    _mainForm.Tern1.TerCommand(606)
                End If
                _mainForm.Tern1.GetTerCursorPos(eline, ecol)
                _mainForm.Tern1.SelectTerText(lnTOC2, colTOC2, eline, ecol, True)
                'apply body style only to the text if it not html generated, in that case don't change style
                If Not useHTMLAdjustments Then
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "BodyText", False)
                End If
                _mainForm.Tern1.DeselectTerText(True)
                _mainForm.Tern1.SetTerCursorPos(lnTOC1, colTOC1, True)
                _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                ' With details placed after the procedure, they follow the procedure's value and
                ' come before the spacing line that separates this policy from the next.
                If (_detailsLoc = Handbook.DetailsLoc.AfterProcedure) Then
                    PrintDetailFields(idxCreatedBy, createdBy, idxModifiedBy, modifiedBy, idxApprovedBy, approvedBy, _
                    idxCreatedDate, createdDate, idxModifiedDate, modifiedDate, policyStatus, statusText, _
                    versionNo, policyTags)
                End If
                'add margin so there are paragraphs from the next policy
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            End If
            ' In HTML mode the finished node is merged, the two HTN keys are set, the output
            ' format is switched and the file is saved. The file is named after the PolicyTreeID
            ' in the SelPathToHTML folder; for example, id 42 gives "42.html" in that folder.
            If _handBook.ToHtml = True Then
                _mainForm.Tern1.TerMergeFields("MergeFields", "MergeData", True)
                _mainForm.Tern1.TerSetHtnLicenseKey("HTN-LICENSE-KEY-1")
                _mainForm.Tern1.TerSetHtnLicenseKey("HTN-LICENSE-KEY-2")
                _mainForm.Tern1.TerSetOutputFormat(4)
                fileExt = ".html"
                _mainForm.Tern1.SaveTerFile(_handBook.SelPathToHTML & "\" & treeNodeDtRow("PolicyTreeID") & fileExt)
            End If
        Catch xcp As Exception
            ' Any failure in the node shows a message box and returns normally, so the caller
            ' carries on with the next node and the document keeps whatever was inserted before
            ' the error.
            System.Windows.Forms.MessageBox.Show(xcp.Message, "Error in PrintTreeNode2", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' This runs even after an error, so the bar advances exactly once per call.
            ' ProgressBar Value may not exceed Maximum.
            _progressBarForm.Label1.Text = ""
            _progressBarForm.Label1.Refresh()
            _progressBarForm.ProgressBar1.Value += 1
        End Try
    End Sub

End Class
