Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports SubSystems
Imports BRADANOR_Product_Activation
Partial Public Class PolicyTree
    ''' <summary>
    ''' Appends treeNode.Text as a styled title, then the body the node type calls for. NodeType is
    ''' compared as the enum member's name string. level -1 marks the root, levels 0 to 8 map to
    ''' heading styles, and deeper levels keep the default paragraph style. selPageStyleId keys
    ''' every Pages, Logo and PageStyle lookup.
    ''' </summary>
    Private Sub PrintTreeNode(ByVal treeNodeInfo As TNodeInfo, ByVal treeNode As Crownwood.DotNetMagic.Controls.Node, ByVal level As Integer, ByVal selPageStyleId As Integer)
        Try
            ' In HTML mode each node must stand alone, so the editor is emptied and reset to a
            ' white page, Arial 11 and fixed margins. The heading, field and normal styles are
            ' rebuilt through TernWin before any text goes in, because later steps select
            ' paragraph styles by id from TernWin.
            If _handBook.ToHtml Then
                _mainForm.Tern1.Data = String.Empty
                _mainForm.Tern1.BackColor = Color.White
                _mainForm.Tern1.ReadOnlyMode = False
                _mainForm.Tern1.SetTerFont("Arial", True)
                _mainForm.Tern1.SetTerPointSize(11, True)
                _mainForm.TernWin.SetMarginsOfAllSections(_mainForm.Tern1)
                _mainForm.TernWin.EditHeadingStyle(-1)
                _mainForm.TernWin.EditFieldStyle(selPageStyleId)
                _mainForm.TernWin.EditNormalStyle()
            End If
            Dim hasAddedGroupNameToTitlePage As Boolean = False
            Dim logoRow, logoCol As Integer
            ' Cover and header pages put the entity name between two runs of five blank lines to
            ' push it down the page. The start of the name is recorded first so its paragraph can
            ' be selected and styled after the text is in.
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) _
            Or treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                Dim entityName As String
                ' Consultant edition prints the client's business name and flags that a "Prepared
                ' by" line is due on the cover. Other editions print the company's own name. Both
                ' read Rows(0), so an empty details table throws; the Catch below shows the error
                ' and the node is left half built.
                If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Then
                    entityName = CStr(PMClientDetailsDtTable.Rows(0)("BusiEntityName"))
                    hasAddedGroupNameToTitlePage = True
                Else
                    entityName = CStr(GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"))
                End If
                Dim entityNameRow, entityNameCol As Integer
                _mainForm.Tern1.GetTerCursorPos(entityNameRow, entityNameCol)
                _mainForm.Tern1.InsertTerText(entityName, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                ' Goes back to the recorded start and selects the entity-name paragraph. The
                ' selection stays live into the next block, which styles it as "EntityName".
                _mainForm.Tern1.SetTerCursorPos(entityNameRow, entityNameCol, True)
                _mainForm.Tern1.TerSelectParaText(True)
            End If
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) _
            Or treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                ' A handbook node takes its colour and style from the "Cover" page settings and a
                ' group node from the "Header" settings. Only the settings section name differs
                ' between the two branches.
                If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                    Dim row As System.Data.DataRow = Pages.GetPagesDataRow(selPageStyleId, "Cover")
                    If Not row Is Nothing Then
                        ' BackgroundColor is stored as an integer ARGB value; a null or empty
                        ' value leaves the page colour unchanged. For example, a stored -1 is
                        ' 0xFFFFFFFF, so Color.FromArgb gives opaque white.
                        If Not IsDBNull(row("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(CStr(row("BackgroundColor"))) Then
                            _mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(CInt(row("BackgroundColor"))))
                        End If
                    End If
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "EntityName", False)
                ElseIf treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                    Dim row As System.Data.DataRow = Pages.GetPagesDataRow(selPageStyleId, "Header")
                    If Not row Is Nothing Then
                        If Not IsDBNull(row("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(CStr(row("BackgroundColor"))) Then
                            _mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(CInt(row("BackgroundColor"))))
                        End If
                    End If
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "EntityName", False)
                End If
                ' Drops the selection and puts the cursor back at row -1, the resume position used
                ' throughout before appending again.
                _mainForm.Tern1.DeselectTerText(True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            End If
            Dim titlePageNodeTextRow, titlePageNodeTextCol As Integer
            ' Only the handbook cover gets the fixed "Policies & Procedures" line above the node
            ' title. Its position is kept so the line can be given the cover "NodeText" style
            ' later, alongside the title.
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                _mainForm.Tern1.GetTerCursorPos(titlePageNodeTextRow, titlePageNodeTextCol)
                _mainForm.Tern1.InsertTerText("Policies & Procedures", True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If
            ' Start of the title paragraph. The heading step below returns here to apply the
            ' paragraph style. In policy nodes the same variables are reused as the start of each
            ' section label.
            Dim terRow1, terCol1 As Integer
            _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
            _mainForm.Tern1.InsertTerText(treeNode.Text, True)
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) _
            Or treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                ' The logo spot is three blank lines below the title, with four more blank lines
                ' after it. The picture is inserted here later only if the Logo settings row
                ' exists and its Show flag is set; otherwise the spot stays blank.
                _mainForm.Tern1.GetTerCursorPos(logoRow, logoCol)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                ' Set only in the consultant edition. The line reads the consultant's ConLong
                ' value from Rows(0) of its details table, is styled as cover "PreparedBy", and is
                ' written through _tern1.
                If hasAddedGroupNameToTitlePage Then
                    Dim terRow, terCol As Integer
                    _tern1.GetTerCursorPos(terRow, terCol)
                    _tern1.InsertTerText("Prepared by: ", True)
                    _tern1.InsertTerText(CStr(GINIConsultantDetailsDtTable.Rows(0)("ConLong")), True)
                    _tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _tern1.SetTerCursorPos(terRow, terCol, True)
                    _tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_tern1, selPageStyleId, "Cover", "PreparedBy", False)
                    _tern1.DeselectTerText(True)
                    _tern1.SetTerCursorPos(-1, 0, True)
                End If
            End If
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) _
            Or treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                ' The root in print or screen mode gets a section break followed by a
                ' table-of-contents page. The section's orientation and section settings are set
                ' through TerSetSectOrient and TerSetSectEx. The heading is set to 15 point red
                ' with fixed paragraph and character formatting. _tocBeginLine/_tocBeginCol mark
                ' the line after the heading's blank line. One more blank line sits below it, so
                ' text later inserted there stays above the page break that closes the page.
                If level = -1 And Not _handBook.ToHtml Then
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.TerSectBreak(True)
                    _mainForm.Tern1.TerSetSectOrient(True, True)
                    Dim sectLine, sectCount As Integer
                    Dim isOk As Boolean
                    Dim sectCol As Integer
                    _mainForm.Tern1.TerGetSectInfo(sectLine, sectCount, isOk, sectCol)
                    _mainForm.Tern1.TerSetSectEx(sectLine, sectCount, True, 1)
                    Dim terRow2, terCol2 As Integer
                    _mainForm.Tern1.GetTerCursorPos(terRow2, terCol2)
                    _mainForm.Tern1.InsertTerText("Table of Contents", True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(_tocBeginLine, _tocBeginCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow2, terCol2, True)
                    _mainForm.Tern1.TerSelectParaText(True)
                    _mainForm.Tern1.SetTerPointSize(15, True)
                    _mainForm.Tern1.SetTerParaFmt(1, True, True)
                    _mainForm.Tern1.SetTerCharStyle(2, True, True)
                    _mainForm.Tern1.SetTerColor(System.Drawing.Color.Red, True)
                    _mainForm.Tern1.DeselectTerText(True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    _mainForm.Tern1.TerPageBreak(True)
                Else
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.TerPageBreak(True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                End If
            Else
                ' Policy and other nodes get three blank lines after the title and no page break
                ' here. The policy block ends with its own page break.
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
            End If
            ' Returns to the title paragraph and applies the level's heading style from
            ' TernWin.HeadingIdCol. For example, level 2 selects "heading3", and level -1 selects
            ' "HandbookStyle". Level 9 or more skips all title styling and logo insertion.
            If (level < 9) Then
                _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                If level = -1 Then
                    _mainForm.Tern1.TerSelectParaStyle(CInt(_mainForm.TernWin.HeadingIdCol("HandbookStyle")), True)
                Else
                    _mainForm.Tern1.TerSelectParaStyle(CInt(_mainForm.TernWin.HeadingIdCol("heading" & CStr(level + 1))), True)
                End If
                ' On the cover, both the title paragraph and the "Policies & Procedures" line get
                ' the cover "NodeText" style. The first is styled through Tern1 and the second
                ' through _tern1.
                If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Then
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "NodeText", False)
                    _mainForm.Tern1.DeselectTerText(True)
                    _mainForm.Tern1.SetTerCursorPos(titlePageNodeTextRow, titlePageNodeTextCol, True)
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_tern1, selPageStyleId, "Cover", "NodeText", False)
                    _mainForm.Tern1.DeselectTerText(True)
                    ' The logo file is read from the Logo folder under the application's startup
                    ' path. The paragraph at the saved logo spot is formatted before the picture
                    ' goes in. A missing settings row or a false Show flag leaves no picture.
                    Dim row As DataRow = Logo.GetLogoDataRow(selPageStyleId, "Cover")
                    If row IsNot Nothing Then
                        If CBool(row("Show")) Then
                            _mainForm.Tern1.SetTerCursorPos(logoRow, logoCol, True)
                            _mainForm.Tern1.SetTerParaFmt(1, True, True)
                            _mainForm.Tern1.TerInsertPictureFile(System.IO.Path.Combine(Application.StartupPath, "Logo\" & row("FileName")), False, 0, True)
                        End If
                    End If
                ElseIf treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "NodeText", False)
                    _mainForm.Tern1.DeselectTerText(True)

                    ' Same logo step as the cover, but it reads the "Header" logo settings for
                    ' group pages.
                    Dim row As DataRow = Logo.GetLogoDataRow(selPageStyleId, "Header")
                    If row IsNot Nothing Then
                        If CBool(row("Show")) Then
                            _mainForm.Tern1.SetTerCursorPos(logoRow, logoCol, True)
                            _mainForm.Tern1.SetTerParaFmt(1, True, True)
                            _mainForm.Tern1.TerInsertPictureFile(System.IO.Path.Combine(Application.StartupPath, "Logo\" & row("FileName")), False, 0, True)
                        End If
                    End If
                Else
                    ' Any node that is neither handbook nor group has its title styled as the
                    ' "Policy" page's "PolicyTitle".
                    _mainForm.Tern1.TerSelectParaText(True)
                    PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "PolicyTitle", False)
                    _mainForm.Tern1.DeselectTerText(True)
                End If
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            End If
            ' Fetches the policy's header fields and its text sections in one row. The INNER JOIN
            ' means a policy with no PolicyText row returns nothing, so its page shows only the
            ' title and the closing page break.
            If treeNodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy) Then
                'put in the PolicyTextRow
                Dim sqlStatement As String = _
                "SELECT " & _
                    "PolicyTree.PolicyNo AS PolicyNo, " & _
                    "PolicyTree.PolicyName AS PolicyName, " & _
                    "PolicyTree.CreatedDate AS CreatedDate, " & _
                    "PolicyTree.ModifiedDate AS ModifiedDate, " & _
                    "PolicyTree.ApprovedBy AS ApprovedBy, " & _
                    "PolicyTree.CreatedBy AS CreatedBy, " & _
                    "PolicyTree.ModifiedBy AS ModifiedBy, " & _
                    "PolicyTree.StatusID AS StatusID, " & _
                    "PolicyText.Description AS Description, " & _
                    "PolicyText.Purpose AS Purpose, " & _
                    "PolicyText.Scope AS Scope, " & _
                    "PolicyText.Document AS Document " & _
                "FROM PolicyTree INNER JOIN PolicyText ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID " & _
                "WHERE PolicyTree.PolicyTreeID = " & treeNodeInfo.PolicyTreeID
                Dim resultsDataTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlStatement)
                ' With no rows the whole layout is skipped, but the page break below still runs.
                If resultsDataTable.Rows.Count > 0 Then
                    Dim resultsDataRow As System.Data.DataRow = resultsDataTable.Rows(0)
                    Dim createdDate, modifiedDate As DateTime
                    ' These columns are assigned straight into Date and String variables. A DBNull
                    ' in any of them throws on conversion, and the Catch below abandons the rest
                    ' of the page.
                    createdDate = resultsDataRow("CreatedDate")
                    modifiedDate = resultsDataRow("ModifiedDate")
                    Dim createdBy, modifiedBy, approvedBy As String
                    createdBy = resultsDataRow("CreatedBy")
                    modifiedBy = resultsDataRow("ModifiedBy")
                    approvedBy = resultsDataRow("ApprovedBy")
                    Dim singular As String
                    Dim statusId As Integer
                    statusId = resultsDataRow("StatusID")
                    ' The numeric StatusID is turned into display text by Status.GetSingular. That
                    ' text is printed after the status label, which, unlike the others, has no
                    ' space after its colon.
                    singular = Status.GetSingular(statusId)
                    Dim createdDateTxt, modifiedDateTxt, createdByTxt, modifiedByTxt, approvedByTxt, statusTxt As String
                    ' Labels come from Terminology instead of fixed text; only the "Details"
                    ' heading is hard-coded.
                    createdDateTxt = Terminology.CreatedDate
                    modifiedDateTxt = Terminology.ModifiedDate
                    createdByTxt = Terminology.CreatedBy
                    modifiedByTxt = Terminology.ModifiedBy
                    approvedByTxt = Terminology.ApprovedBy
                    statusTxt = Terminology.Status
                    Dim terRow, terCol As Integer
                    ' Details block, first of three identical copies; each copy is gated by a
                    ' different _detailsLoc value, so a change to its layout must be made in all
                    ' three. The label and value layout follows the same pattern as the sections
                    ' below. The authorship lines go together into the value area, and only the
                    ' "Details" heading paragraph gets the field style.
                    If _detailsLoc = Handbook.DetailsLoc.AfterPolicyHeader Then
                        _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                        _mainForm.Tern1.InsertTerText("Details", True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                        _mainForm.Tern1.InsertTerText(createdByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(createdDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(approvedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(approvedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(statusTxt & ":", True)
                        _mainForm.Tern1.InsertTerText(singular, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                        _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                        _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    End If
                    ' Each section follows one pattern: type the label, break the line, record the
                    ' next row, add two blank lines, then jump back and fill in the value. For
                    ' example, with the label on row 40, row 41 is recorded, rows 41 and 42 are
                    ' left empty and the cursor ends on 43. The value is then written on row 41,
                    ' so row 42 stays as a spacer before the next section.
                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.PolicyRef, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' A null PolicyNo prints as an empty reference line, so the label and its
                    ' spacing still appear.
                    _mainForm.Tern1.InsertTerText(IIf(IsDBNull(resultsDataRow("PolicyNo")), "", resultsDataRow("PolicyNo") & "").ToString, True)
                    ' Goes back to the label and applies TernWin's field paragraph style to that
                    ' paragraph only. The value keeps its own formatting.
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    If _detailsLoc = Handbook.DetailsLoc.AfterPolicyRef Then
                        _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                        _mainForm.Tern1.InsertTerText("Details", True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                        _mainForm.Tern1.InsertTerText(createdByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(createdDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(approvedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(approvedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(statusTxt & ":", True)
                        _mainForm.Tern1.InsertTerText(singular, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                        _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                        _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    End If
                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.Policy, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' A null PolicyName prints as an empty line under the policy label.
                    _mainForm.Tern1.InsertTerText(IIf(IsDBNull(resultsDataRow("PolicyName")), "", resultsDataRow("PolicyName")).ToString, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId(), True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.Description, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' Description is stored as rich text, so it goes in through InsertRtfBuf
                    ' rather than as plain text; a null column inserts an empty buffer.
                    _mainForm.Tern1.InsertRtfBuf(IIf(IsDBNull(resultsDataRow("Description")), "", resultsDataRow("Description")).ToString, -1, -1, True)
                    Dim lineRow As Integer
                    Dim lineCol As Integer
                    _mainForm.Tern1.GetTerCursorPos(lineRow, lineCol)
                    Dim terLineInfo As String
                    Dim terLineOffsets() As Integer
                    ' Reads back the line where the insert ended. When that line holds fewer than
                    ' two characters, editor command 606 runs before the label is styled. An empty
                    ' value from a null column reaches this check too.
                    _mainForm.Tern1.TerGetLine(lineRow, terLineInfo, terLineOffsets)
                    If terLineInfo.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.Purpose, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' Purpose uses the same rich-text insert and short-line check as Description.
                    _mainForm.Tern1.InsertRtfBuf(IIf(IsDBNull(resultsDataRow("Purpose")), "", resultsDataRow("Purpose")).ToString, -1, -1, True)
                    _mainForm.Tern1.GetTerCursorPos(lineRow, lineCol)
                    _mainForm.Tern1.TerGetLine(lineRow, terLineInfo, terLineOffsets)
                    If terLineInfo.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.Scope, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' Scope uses the same rich-text insert and short-line check as Description.
                    _mainForm.Tern1.InsertRtfBuf(IIf(IsDBNull(resultsDataRow("Scope")), "", resultsDataRow("Scope")).ToString, -1, -1, True)
                    _mainForm.Tern1.GetTerCursorPos(lineRow, lineCol)
                    _mainForm.Tern1.TerGetLine(lineRow, terLineInfo, terLineOffsets)
                    If terLineInfo.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)

                    _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                    _mainForm.Tern1.InsertTerText(Terminology.Procedure, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                    _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                    ' The procedure body comes from the Document column, with the same rich-text
                    ' insert and short-line check as the other text sections.
                    _mainForm.Tern1.InsertRtfBuf(IIf(IsDBNull(resultsDataRow("Document")), "", resultsDataRow("Document")).ToString, -1, -1, True)
                    _mainForm.Tern1.GetTerCursorPos(lineRow, lineCol)
                    _mainForm.Tern1.TerGetLine(lineRow, terLineInfo, terLineOffsets)
                    If terLineInfo.Length < 2 Then
                        _mainForm.Tern1.TerCommand(606)
                    End If
                    _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                    _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                    _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    ' Last place the Details block can appear: after the procedure text, at the
                    ' end of the policy page.
                    If _detailsLoc = Handbook.DetailsLoc.AfterProcedure Then
                        _mainForm.Tern1.GetTerCursorPos(terRow1, terCol1)
                        _mainForm.Tern1.InsertTerText("Details", True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.GetTerCursorPos(terRow, terCol)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow, terCol, True)
                        _mainForm.Tern1.InsertTerText(createdByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(createdDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(createdDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(modifiedDateTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(modifiedDate.ToString, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(approvedByTxt & ": ", True)
                        _mainForm.Tern1.InsertTerText(approvedBy, True)
                        _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                        _mainForm.Tern1.InsertTerText(statusTxt & ":", True)
                        _mainForm.Tern1.InsertTerText(singular, True)
                        _mainForm.Tern1.SetTerCursorPos(terRow1, terCol1, True)
                        _mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
                        _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
                    End If
                End If
                ' Every policy node ends its page here, even when the query returned no row. A
                ' blank line then opens the next page and the cursor moves back to the end.
                _mainForm.Tern1.TerPageBreak(True)
                _mainForm.Tern1.InsertTerText(ControlChars.CrLf & ControlChars.NullChar, True)
                _mainForm.Tern1.SetTerCursorPos(-1, 0, True)
            End If
            ' In HTML mode the editor's output format is set and the single node is saved under
            ' the chosen folder, named by its PolicyTreeID. For example, ID 12 is saved as
            ' "12.html". Handbook and group nodes are saved the same way.
            If _handBook.ToHtml Then
                _mainForm.Tern1.TerSetOutputFormat(4)
                _mainForm.Tern1.SaveTerFile(_handBook.SelPathToHTML & "\" & treeNodeInfo.PolicyTreeID & ".html")
            End If
        Catch ex As Exception
            ' Any failure reports its message and abandons the rest of this node. Text already
            ' inserted stays in the editor, and in HTML mode no file is saved for the node.
            MessageBox.Show(ex.Message, "Error in PrintTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on success and failure alike. ProgressBar.Value must stay within the bar's
            ' Maximum, so the range must allow one step per call, or this line throws out of the
            ' Finally block to the caller.
            _progressBarForm.ProgressBar1.Value = _progressBarForm.ProgressBar1.Value + 1
        End Try
    End Sub
End Class
