Option Strict Off
Option Explicit On

Imports PMManager
Imports System.Data.OleDb

Imports TXTextControl
Imports PMToken
Imports PMCmpToken

Imports SubSystems.TE.tc
Imports Manual_Builder_DLL.ManualBuilderApp
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Imports SubSystems.ChkVer
Imports System.Windows.Forms
Imports MyManualDownload

Partial Public Class PolicyTree

    ''' <summary>
    ''' Splits the editor text into sections at runs of style 512 and saves them as RTF into the
    ''' single PolicyText row of policyTreeID, then bumps and logs the version when versioning is
    ''' on. Returns False after showing any error, so callers must not assume the row was written.
    ''' </summary>
    Private Function SavePolicyInfo(ByVal policyTreeID As Integer, ByVal increaseMajorVersion As Boolean) As Boolean
        Dim dbConn As OleDbConnection = Nothing
        Dim dbComm As OleDbCommand
        Dim dbDataAdapter As OleDbDataAdapter = Nothing
        Dim dbDataTable As DataTable
        Dim terFields As StrTerField
        Dim l As Integer

        Dim selStartIdx As Integer
        Dim selEndParaLen As Integer
        Dim selStartLine, selEndPara As Integer

        Dim selStartRow, selStartCol As Integer
        Dim loopThroughPropName As Boolean
        Dim selLen1 As Integer

        Dim contInd, selText As String

        Dim versionStr As String

        Dim selEndRowLen, selEndPosAbsPos As Integer
        Dim propNameSearchIdx As Integer

        Try
            dbConn = _mainForm.PMFile.Database.Connection
            dbConn.Open()

            dbComm = dbConn.CreateCommand
            ' The adapter fills the table and later runs the update, so both steps see the same
            ' row; Rows(0) below assumes the query returns at least one row, and an empty result
            ' throws into the Catch.
            dbDataAdapter = New OleDbDataAdapter( _
                String.Concat( _
                    "SELECT * FROM PolicyText WHERE PolicyTreeID = ", _
                    policyTreeID), dbConn)
            dbDataTable = New DataTable
            dbDataAdapter.Fill(dbDataTable)

            _mainForm.Tern1.GetTerFields(terFields) 'Primarily used to get the total lines

            ' selEndRowLen holds the index of the last line, and selEndRow (set below) holds the
            ' last column on that line.
            selEndRowLen = terFields.TotalLines - 1
            ' The value returned for the last line, less one, is used as its last column, so
            ' selEndPosAbsPos is the absolute position of the document end.
            l = _mainForm.Tern1.TerGetLine(selEndRowLen, Nothing, Nothing)

            Dim selEndRow As Integer
            selEndRow = l - 1
            selEndPosAbsPos = _mainForm.Tern1.TerRowColToAbs(selEndRowLen, selEndRow)

            loopThroughPropName = False
            ' Each pass reports the next run in style 512 through the ByRef row, column and
            ' length, searching from selStartRow and selStartCol as advanced at the bottom of the
            ' loop.
            Do While _mainForm.Tern1.TerLocateStyle(512, selStartRow, selStartCol, selLen1)
                Dim selStartAbsPos As Integer
                selStartAbsPos = _mainForm.Tern1.TerRowColToAbs(selStartRow, selStartCol)
                ' A styled run reaching the document end has no body after it, so the loop stops
                ' there.
                If selStartAbsPos + selLen1 + 1 <= selEndPosAbsPos Then
                    ' Every run after the first closes the section that began below the previous
                    ' run.
                    If loopThroughPropName Then
                        propNameSearchIdx = propNameSearchIdx + 1

                        ' The section ends on the last column of the line just above the current
                        ' run; TerGetLine gives that line's length.
                        selEndPara = selStartRow - 1
                        l = _mainForm.Tern1.TerGetLine(selEndPara, Nothing, Nothing)
                        selEndParaLen = l - 1
                        _mainForm.Tern1.SelectTerText(selStartLine, selStartIdx, selEndPara, selEndParaLen, True)
                        selText = _mainForm.Tern1.TerGetRtfSel()
                        ' Deselecting restores the editor so the next SelectTerText starts clean.
                        _mainForm.Tern1.DeselectTerText(True) 'Deselect text

                        ' The next section begins at column 0 of the line after the current styled
                        ' run.
                        selStartLine = selStartRow + 1
                        selStartIdx = 0

                        ' Sections map by order: headings on rows 0, 4, 9 and 15 give Description
                        ' rows 1–3, Purpose rows 5–8 and Scope rows 10–14. A fourth or later
                        ' section matches no Case and is stored nowhere.
                        Select Case propNameSearchIdx
                            Case 1 'Description
                                dbDataTable.Rows(0).Item("Description") = selText
                            Case 2 'Purpose
                                dbDataTable.Rows(0).Item("Purpose") = selText
                            Case 3 'Scope
                                dbDataTable.Rows(0).Item("Scope") = selText
                        End Select
                    Else
                        ' The first styled run only marks where the first section starts; nothing
                        ' is saved for it.
                        loopThroughPropName = True
                        selStartLine = selStartRow + 1
                        selStartIdx = 0
                    End If
                Else
                    Exit Do
                End If

                ' Moves the search start past the run just found so TerLocateStyle does not return
                ' it again.
                _mainForm.Tern1.TerAbsToRowCol(selStartAbsPos + selLen1 + 1, selStartRow, selStartCol)
            Loop

            ' The text after the last styled run goes to Document. If no run was found,
            ' selStartLine and selStartIdx are still 0, so the whole document is saved as
            ' Document.
            If selStartLine <= selEndRowLen And selStartIdx <= selEndRow Then
                _mainForm.Tern1.SelectTerText(selStartLine, selStartIdx, selEndRowLen, selEndRow, True)
                selText = _mainForm.Tern1.TerGetRtfSel()
                _mainForm.Tern1.DeselectTerText(True) 'Deselect text

                dbDataTable.Rows(0).Item("Document") = selText
            End If

            dbDataTable.Rows(0).Item("BodyTextStyleModified") = _policyBodyTextStyleModified

            ' Only the five columns named here are written back; other PolicyText columns keep
            ' their database values.
            dbComm.CommandText = String.Concat( _
                "UPDATE PolicyText SET Description = @Description, Purpose = @Purpose, Scope = @Scope," & _
                " Document = @Document, BodyTextStyleModified = @BodyTextStyleModified WHERE PolicyTreeID = ", policyTreeID)

            ' OleDb binds these parameters by position, not name, so the Add order must match the
            ' placeholder order in the UPDATE. SourceColumn makes the adapter take each value from
            ' the edited row.
            dbComm.Parameters.Add("@Description", OleDbType.Char).SourceColumn = "Description"
            dbComm.Parameters.Add("@Purpose", OleDbType.Char).SourceColumn = "Purpose"
            dbComm.Parameters.Add("@Scope", OleDbType.Char).SourceColumn = "Scope"
            dbComm.Parameters.Add("@Document", OleDbType.Char).SourceColumn = "Document"
            dbComm.Parameters.Add("@BodyTextStyleModified", OleDbType.Boolean).SourceColumn = "BodyTextStyleModified"

            dbDataAdapter.UpdateCommand = dbComm

            ' Runs UpdateCommand once for the modified row.
            dbDataAdapter.Update(dbDataTable)

            ' Clears the editor's modified flag only after the database write succeeded; a failure
            ' leaves it set.
            _mainForm.Tern1.TerSetModify(False)

            ' PolicyVersion.ModeOn is shared state; when it is off, saves leave the version and
            ' the log untouched.
            If PolicyVersion.ModeOn Then
                If increaseMajorVersion Then
                    _curPolicyVersion.MajorChange()
                Else
                    _curPolicyVersion.MinorChange()
                End If

                ' Stores all four version parts, not only the changed one, so PolicyTree always
                ' holds the full current version.
                contInd = "UPDATE PolicyTree SET "
                contInd = String.Concat(contInd, "PolicyMajor = ", _curPolicyVersion.PolicyMajor.ToString, ", ")
                contInd = String.Concat(contInd, "PolicyMinor = ", _curPolicyVersion.PolicyMinor.ToString, ", ")
                contInd = String.Concat(contInd, "PolicyBuild = ", _curPolicyVersion.PolicyBuild.ToString, ", ")
                contInd = String.Concat(contInd, "PolicyRevision = ", _curPolicyVersion.PolicyRevision.ToString, " ")
                contInd = String.Concat(contInd, "WHERE policyTreeID = ", policyTreeID)

                _mainForm.PMFile.Database.ExecuteNonQuery(contInd)

                versionStr = String.Concat( _
                    _curPolicyVersion.PolicyMajor.ToString, ".", _
                    _curPolicyVersion.PolicyMinor.ToString, ".", _
                    _curPolicyVersion.PolicyBuild.ToString, ".", _
                    _curPolicyVersion.PolicyRevision.ToString)

                PolicyLog.CreatePolicyLog(_mainForm.PMFile.DatabaseGuid, policyTreeID, versionStr, _mainForm.Tern1)
            End If

            Return True
        Catch exp As Exception
            ' Every failure, from opening the connection to writing the log, ends here. Any
            ' earlier steps that already committed stay committed.
            MessageBox.Show(exp.Message, _
                "Error in SavePolicyBodyText", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' The adapter is created per call and disposed here. The connection is only closed, so
            ' the object taken from the database can be opened again on the next save.
            If dbDataAdapter IsNot Nothing Then
                dbDataAdapter.Dispose()
            End If

            If dbConn IsNot Nothing Then
                dbConn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Supplies values for merge fields when the editor asks. It returns True when data was filled
    ''' and False for any other name, so the editor leaves unknown fields alone. The name match
    ''' ignores case.
    ''' </summary>
    Private Function _tern1_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles _tern1.MergeData
        Try
            If name.ToUpper = "COMPANYNAME" Then
                ' The edition is compared with value 3 of the ProductEdition enum; each branch
                ' reads the first row of a details table, and an empty table throws into the
                ' Catch.
                If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = CType(3, BRADANOR_Product_Activation.clsActivation.ProductEdition) Then
                    'Consultant edition
                    data = GINIConsultantDetailsDtTable.Rows(0).Item("ConLong")
                Else
                    'Standard or sales demo version?
                    data = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
                End If
                Return True
            ElseIf name.ToUpper = "CLIENTCOMPANYNAME" Then
                ' Consultant edition takes the client's business name; other editions reuse the
                ' company's own business name, the same value COMPANYNAME gives.
                If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = CType(3, BRADANOR_Product_Activation.clsActivation.ProductEdition) Then
                    'Consultant edition
                    data = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
                Else
                    data = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
                End If
                Return True
            Else
                Return False
            End If
        Catch exp As Exception
            ' After the message the function reaches End Function without a Return and yields
            ' False, the Boolean default, so the field gets no data.
            MessageBox.Show(exp.Message, _
                    "Error in _tern1_MergeData", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Walks the tree control depth first, printing each node and, for HTML output, writing one
    ''' script line per node. Folders create an aux variable named after their child level, which
    ''' the following lines refer to.
    ''' </summary>
    Public Sub TraverseTreeNodes(ByVal level As Integer, ByVal selPageStyleId As Integer, _
       Optional ByVal parentNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        Dim node As Crownwood.DotNetMagic.Controls.Node
        Dim nodeInfo As TNodeInfo
        Dim i As Integer

        ' Root pass: the Exit For below limits it to the first top-level node, so only that node
        ' and its descendants are output.
        If parentNode Is Nothing Then
            For i = 0 To _mainForm.TreeControl1.Nodes.Count - 1
                node = _mainForm.TreeControl1.Nodes(i)
                ' The Tag must hold a TNodeInfo; it supplies the PolicyTreeID used for the page
                ' name.
                nodeInfo = node.Tag
                PrintTreeNode(nodeInfo, node, level, selPageStyleId)
                ' The root becomes foldersTree, for example node "Manual" with ID 5 writes
                ' foldersTree = gFld("Manual", "5.html").
                If _handBook.ToHtml Then
                    _handBook.LeftHtml.WriteLine(String.Concat( _
                        AddvbTab(level + 3), _
                        "foldersTree = gFld(""", node.Text, """, """, nodeInfo.PolicyTreeID, ".html"")"))
                    _handBook.LeftHtml.WriteLine( _
                        AddvbTab(level + 3) & "foldersTree.treeID = ""Frameset""")
                End If
                ' Children go one level deeper, which sets their indentation and the aux variable
                ' they use.
                TraverseTreeNodes(level + 1, selPageStyleId, node)
                Exit For
            Next
        Else
            For i = 0 To parentNode.Nodes.Count - 1
                node = parentNode.Nodes(i)
                nodeInfo = node.Tag
                PrintTreeNode(nodeInfo, node, level, selPageStyleId)
                If _handBook.ToHtml Then
                    ' NodeType is compared, case-sensitively, with the enum member name as text;
                    ' Handbook and Group nodes become folders and every other type a document.
                    If nodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook) Or _
                        nodeInfo.NodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group) Then
                        ' A folder at level L assigns aux(L+1): at level 0 it hangs from
                        ' foldersTree, otherwise from aux L, for example a level 1 group "HR" with
                        ' ID 12 writes aux2 = insFld(aux1, gFld("HR", "12.html")).
                        If level = 0 Then
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat( _
                                AddvbTab(level + 3) & "aux", level + 1, _
                                " = insFld(foldersTree, gFld(""", node.Text, """, """, nodeInfo.PolicyTreeID, ".html""))"))
                        Else
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat( _
                                AddvbTab(level + 3) & "aux", level + 1, _
                                " = insFld(aux", level, ", gFld(""", node.Text, """, """, nodeInfo.PolicyTreeID, ".html""))"))
                        End If
                    Else
                        ' A document at level L is added to aux L, the variable its parent folder
                        ' assigned one level up.
                        _handBook.LeftHtml.WriteLine( _
                            String.Concat( _
                            AddvbTab(level + 3) & "insDoc(aux", level, _
                            ", gLnk(""R"", """, node.Text, """, """, nodeInfo.PolicyTreeID, ".html""))"))
                    End If
                End If
                TraverseTreeNodes(level + 1, selPageStyleId, node)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Linear search of the PolicyStatus entries for a matching PolicyTreeID. It returns False for
    ''' an empty list, and the list must not be Nothing, which callers check first.
    ''' </summary>
    Private Function WhatToCompileArrContains(ByVal policyTreeId As Integer) As Boolean
        Dim status As PolicyStatus
        Dim idx As Integer

        WhatToCompileArrContains = False

        For idx = 0 To _whatToCompileArr.Count - 1
            ' Each element is converted to PolicyStatus; any other element type throws here.
            status = _whatToCompileArr.Item(idx)
            If status.PolicyTreeID = policyTreeId Then
                WhatToCompileArrContains = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Same script output as TraverseTreeNodes, but read from _jointDt: children of pNodeId are
    ''' selected and sorted by NodeOrder, then each is recursed into. Call with pNodeId 0 to start
    ''' from the top-level rows.
    ''' </summary>
    Public Sub TraverseTreeNodes2(ByVal pNodeId As Integer, ByVal level As Integer, ByVal selPageStyleId As Integer)
        Dim rowCount As Integer
        Dim rows As DataRow()
        Dim row As DataRow
        Dim i As Integer

        Dim addThisNodeToHtml As Boolean

        rowCount = _jointDt.Rows.Count
        rows = _jointDt.Select("PNodeID = " & pNodeId, "NodeOrder ASC")

        For i = 0 To rows.GetLength(0) - 1
            row = rows(i)
            ' A deleted row is skipped together with its whole subtree, since the recursion sits
            ' inside this If.
            If Not row.Item("Deleted") Then
                If _whatToCompileArr Is Nothing Then
                    addThisNodeToHtml = True
                Else
                    ' ArrayList.Contains compares the boxed PolicyTreeID against each element with
                    ' Equals.
                    If _whatToCompileArr.Contains(row.Item("PolicyTreeID")) Then
                        addThisNodeToHtml = True
                    Else
                        addThisNodeToHtml = False
                    End If
                End If

                ' An excluded node is not printed, but its children are still visited below, so
                ' included descendants still appear.
                If addThisNodeToHtml Then
                    PrintTreeNode2A(row, level, selPageStyleId)
                    If _handBook.ToHtml Then
                        ' Every row whose parent is 0 writes foldersTree; with several such rows
                        ' each later one reassigns it.
                        If pNodeId = 0 Then
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat( _
                                AddvbTab(level + 3), _
                                "foldersTree = gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html"")"))
                            _handBook.LeftHtml.WriteLine( _
                                AddvbTab(level + 3) & "foldersTree.treeID = ""Frameset""")
                        Else
                            If String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
                               String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then
                                If level = 0 Then
                                    _handBook.LeftHtml.WriteLine( _
                                        String.Concat(AddvbTab(level + 3) & "aux", level + 1, " = insFld(foldersTree, gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                                Else
                                    _handBook.LeftHtml.WriteLine( _
                                        String.Concat(AddvbTab(level + 3) & "aux", level + 1, " = insFld(aux", level, ", gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                                End If
                            Else
                                _handBook.LeftHtml.WriteLine( _
                                    String.Concat(AddvbTab(level + 3) & "insDoc(aux", level, ", gLnk(""R"", """, row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                            End If
                        End If
                    End If
                End If

                TraverseTreeNodes2(CInt(row.Item("PolicyTreeID")), level + 1, selPageStyleId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Variant of TraverseTreeNodes2 that always includes top-level rows. It matches the filter
    ''' through PolicyStatus.PolicyTreeID and prints with PrintTreeNode2.
    ''' </summary>
    Public Sub TraverseTreeNodes2_Email(ByVal pNodeId As Integer, ByVal level As Integer, ByVal selPageStyleId As Integer)
        Dim rowCount As Integer
        Dim rows As DataRow()
        Dim row As DataRow
        Dim i As Integer

        Dim addThisNodeToHtml As Boolean

        rowCount = _jointDt.Rows.Count
        rows = _jointDt.Select("PNodeID = " & pNodeId, "NodeOrder ASC")

        For i = 0 To rows.GetLength(0) - 1
            row = rows(i)
            If Not row.Item("Deleted") Then
                ' Top-level rows bypass the filter, so the tree always has a root for the script's
                ' foldersTree.
                If row.Item("PNodeID") = 0 Then
                    'Always add Root node
                    addThisNodeToHtml = True
                Else
                    If _whatToCompileArr Is Nothing Then
                        addThisNodeToHtml = True
                    Else
                        ' Matching uses the PolicyStatus entries' PolicyTreeID rather than the
                        ' elements themselves.
                        If WhatToCompileArrContains(CInt(row.Item("PolicyTreeID"))) Then
                            addThisNodeToHtml = True
                        Else
                            addThisNodeToHtml = False
                        End If
                    End If
                End If

                If addThisNodeToHtml Then
                    PrintTreeNode2(row, level, selPageStyleId)
                    If _handBook.ToHtml Then
                        If pNodeId = 0 Then
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat( _
                                AddvbTab(level + 3), _
                                "foldersTree = gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html"")"))
                            _handBook.LeftHtml.WriteLine( _
                                AddvbTab(level + 3) & "foldersTree.treeID = ""Frameset""")
                        Else
                            If String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
                               String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then
                                If level = 0 Then
                                    _handBook.LeftHtml.WriteLine( _
                                        String.Concat(AddvbTab(level + 3) & "aux", level + 1, " = insFld(foldersTree, gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                                Else
                                    _handBook.LeftHtml.WriteLine( _
                                        String.Concat(AddvbTab(level + 3) & "aux", level + 1, " = insFld(aux", level, ", gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                                End If
                            Else
                                _handBook.LeftHtml.WriteLine( _
                                    String.Concat(AddvbTab(level + 3) & "insDoc(aux", level, ", gLnk(""R"", """, row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                            End If
                        End If
                    End If
                End If

                ' Recursion runs for every non-deleted row, whether or not it was included.
                TraverseTreeNodes2_Email(CInt(row.Item("PolicyTreeID")), level + 1, selPageStyleId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Flat version of the traversal: it relies on tDt's row order after GetOrderedDataTable, where
    ''' row 0 becomes foldersTree and each later row refers to the aux variable of its level. So a
    ''' folder's row must come before the rows inside it.
    ''' </summary>
    Public Sub TraverseTreeNodes3(ByVal selPageStyleId As Integer)
        Dim row As DataRow
        Dim i As Integer
        Dim tDt As DataTable
        Dim addHtmlLevel As Integer

        tDt = GetFormattedDataTable()
        GetOrderedDataTable(tDt, 0)

        For i = 0 To tDt.Rows.Count - 1
            row = tDt.Rows(i)
            ' Depth is shifted by 2 to give the script level, for example Depth 2 gives level 0,
            ' whose folders hang from foldersTree, and Depth 3 gives level 1.
            addHtmlLevel = CInt(row.Item("Depth") - 2)
            PrintTreeNode2(row, addHtmlLevel, selPageStyleId)
            If _handBook.ToHtml Then
                ' The first row is treated as the root whatever its Depth or NodeType.
                If i = 0 Then
                    _handBook.LeftHtml.WriteLine( _
                        String.Concat(AddvbTab(addHtmlLevel + 3), "foldersTree = gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html"")"))
                    _handBook.LeftHtml.WriteLine( _
                        AddvbTab(addHtmlLevel + 3) & "foldersTree.treeID = ""Frameset""")
                Else
                    If String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or _
                       String.Compare(CStr(row.Item("NodeType")), [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then
                        If addHtmlLevel = 0 Then
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat(AddvbTab(addHtmlLevel + 3) & "aux", addHtmlLevel + 1, " = insFld(foldersTree, gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                        Else
                            _handBook.LeftHtml.WriteLine( _
                                String.Concat(AddvbTab(addHtmlLevel + 3) & "aux", addHtmlLevel + 1, " = insFld(aux", addHtmlLevel, ", gFld(""", row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                        End If
                    Else
                        _handBook.LeftHtml.WriteLine( _
                            String.Concat(AddvbTab(addHtmlLevel + 3) & "insDoc(aux", addHtmlLevel, ", gLnk(""R"", """, row.Item("PolicyName"), """, """, row.Item("PolicyTreeID"), ".html""))"))
                    End If
                End If
            End If
        Next
    End Sub
End Class
