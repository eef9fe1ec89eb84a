''' <summary>
''' Has only shared members. RefreshTreeControl takes the form, the tree to fill and an ArrangeType,
''' and reads everything else through mainForm.PMFile.Database and mainForm.ImagList1.
''' </summary>
Public Class ArrangeBy

#Region "Enum"
    ''' <summary>
    ''' Chooses the grouping that RefreshTreeControl builds. Every value except All gives one flat
    ''' level of top-level nodes, one for each distinct group, tag or person found in the policy
    ''' tables.
    ''' </summary>
    Public Enum ArrangeType
        All
        WhomToApply
        Tags
        CreatedBy
        ModifiedBy
        ApprovedBy
    End Enum
#End Region

#Region "Methods"
    ''' <summary>
    ''' Refresh the tree of policy sections / policies...
    ''' </summary>
    Public Shared Sub RefreshTreeControl(ByVal mainForm As MainForm, ByVal treeControl1 As Crownwood.DotNetMagic.Controls.TreeControl, ByVal arrangeType1 As ArrangeBy.ArrangeType)
        Dim i As Integer
        Dim k As Integer

        Try
            ' Clearing first means each arrangement starts from an empty tree, and the All case or
            ' a failed query leaves no old nodes behind.
            treeControl1.Nodes.Clear()
            Dim dr As DataRow
            Dim dt As DataTable
            Select Case arrangeType1
                ' All adds nothing, so after the clear the tree stays empty.
                Case ArrangeBy.ArrangeType.All
                Case ArrangeBy.ArrangeType.WhomToApply
                    Dim sql As String

                    ' Only assignment rows are read, so a group with no row in
                    ' PolicyTreeEmployeeTree gets no node.
                    sql = "SELECT DISTINCT EmployeeTreeID FROM PolicyTreeEmployeeTree ORDER BY EmployeeTreeID ASC"
                    dt = mainForm.PMFile.Database.ExecuteReader(sql)
                    ' With zero rows this case falls out of the Select and the tree stays empty,
                    ' without the placeholder node that the Tags case adds.
                    If dt.Rows.Count > 0 Then
                        Dim alEmployeeTreeID As New ArrayList
                        Dim dicEmployeeGroup As Dictionary(Of Integer, String)
                        For i = 0 To dt.Rows.Count - 1
                            dr = dt.Rows(i)
                            alEmployeeTreeID.Add(dr.Item("EmployeeTreeID"))
                        Next
                        ' All names are fetched in one call. Nodes are added in whatever order the
                        ' returned dictionary yields its keys, and an ID missing from the
                        ' dictionary gets no node.
                        dicEmployeeGroup = EmployeeTree.GetEmployeeGroupNamesDic(alEmployeeTreeID)
                        Dim node As Crownwood.DotNetMagic.Controls.Node
                        For Each keyEmployeeTreeID As Integer In dicEmployeeGroup.Keys
                            node = New Crownwood.DotNetMagic.Controls.Node(dicEmployeeGroup.Item(keyEmployeeTreeID))
                            node.Image = mainForm.ImagList1.Images(23)
                            ' The integer employee-tree ID goes in Tag, so a selected node maps
                            ' back to its group.
                            node.Tag = keyEmployeeTreeID
                            treeControl1.Nodes.Add(node)
                        Next
                        Exit Sub
                    End If
                Case ArrangeBy.ArrangeType.Tags
                    Dim sql As String

                    sql = "SELECT DISTINCT TagsID FROM PolicyTreeTags ORDER BY TagsID ASC"
                    ' This inner Try turns any failure in the query or the tag lookup into a
                    ' placeholder node that can't be selected. Such errors therefore never reach
                    ' the outer message box.
                    Try
                        dt = mainForm.PMFile.Database.ExecuteReader(sql)
                        If dt.Rows.Count > 0 Then
                            Dim alTagID As New ArrayList
                            Dim dicTagName As Dictionary(Of Integer, String)
                            Dim node As Crownwood.DotNetMagic.Controls.Node
                            For j As Integer = 0 To dt.Rows.Count - 1
                                dr = dt.Rows(j)
                                alTagID.Add(dr.Item("TagsID"))
                            Next
                            dicTagName = TagTree.GetTagNamesDic(mainForm, alTagID)
                            ' The dictionary can be empty even when assignment rows exist, for
                            ' example when none of the assigned IDs resolve to a name, and that
                            ' case gets its own placeholder.
                            If dicTagName.Count > 0 Then
                                For Each keyTagID As Integer In dicTagName.Keys
                                    node = New Crownwood.DotNetMagic.Controls.Node(dicTagName.Item(keyTagID))
                                    node.Image = mainForm.ImagList1.Images(23)
                                    node.Tag = keyTagID
                                    treeControl1.Nodes.Add(node)
                                Next
                                Exit Sub
                            Else
                                ' This placeholder has no Tag set, unlike the other two Tags
                                ' placeholders, which carry -1.
                                node = New Crownwood.DotNetMagic.Controls.Node("No tag matches...")
                                node.Selectable = False
                                treeControl1.Nodes.Add(node)
                                Exit Sub
                            End If
                        Else
                            Dim node As New Crownwood.DotNetMagic.Controls.Node("No tag is assigned...")
                            ' A Tag of -1 marks a placeholder rather than a real tag ID.
                            node.Tag = -1
                            node.Selectable = False
                            treeControl1.Nodes.Add(node)
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim node As New Crownwood.DotNetMagic.Controls.Node("No tag is assigned (Error)...")
                        node.Tag = -1
                        node.Selectable = False
                        treeControl1.Nodes.Add(node)
                    End Try
                Case ArrangeBy.ArrangeType.CreatedBy
                    Dim sql As String

                    ' Only rows with NodeType 'Policy' are counted, so section nodes never add a
                    ' name. The ModifiedBy and ApprovedBy cases repeat this pattern on their own
                    ' column.
                    sql = "SELECT DISTINCT CreatedBy FROM PolicyTree WHERE NodeType = 'Policy' ORDER BY CreatedBy ASC"
                    dt = mainForm.PMFile.Database.ExecuteReader(sql)
                    For k = 0 To dt.Rows.Count - 1
                        dr = dt.Rows(k)
                        ' AndAlso stops before the cast when the value is DBNull, because casting
                        ' DBNull to String throws. Empty names are skipped as well, so "" never
                        ' becomes a node.
                        If Not IsDBNull(dr.Item("CreatedBy")) AndAlso Not String.IsNullOrEmpty(CType(dr.Item("CreatedBy"), String)) Then
                            Dim node As New Crownwood.DotNetMagic.Controls.Node(CType(dr.Item("CreatedBy"), String))
                            node.Image = mainForm.ImagList1.Images(23)
                            ' Unlike the ID-based cases, Tag holds the name itself as a string. A
                            ' CreatedBy value of "Admin" gives a node whose text and Tag are both
                            ' "Admin".
                            node.Tag = dr.Item("CreatedBy").ToString
                            treeControl1.Nodes.Add(node)
                        End If
                    Next
                    ' Leaving here skips the remaining cases and the outer handler, which has
                    ' nothing left to do.
                    Exit Sub
                Case ArrangeBy.ArrangeType.ModifiedBy
                    Dim sql As String

                    sql = "SELECT DISTINCT ModifiedBy FROM PolicyTree WHERE NodeType = 'Policy' ORDER BY ModifiedBy ASC"
                    dt = mainForm.PMFile.Database.ExecuteReader(sql)
                    For k = 0 To dt.Rows.Count - 1
                        dr = dt.Rows(k)
                        If Not IsDBNull(dr.Item("ModifiedBy")) AndAlso Not String.IsNullOrEmpty(CType(dr.Item("ModifiedBy"), String)) Then
                            Dim node As New Crownwood.DotNetMagic.Controls.Node(CType(dr.Item("ModifiedBy"), String))
                            node.Image = mainForm.ImagList1.Images(23)
                            node.Tag = dr.Item("ModifiedBy").ToString
                            treeControl1.Nodes.Add(node)
                        End If
                    Next
                    Exit Sub
                Case ArrangeBy.ArrangeType.ApprovedBy
                    Dim sql As String

                    ' This last case has no Exit Sub but reaches the end of the method anyway,
                    ' since nothing follows the Select.
                    sql = "SELECT DISTINCT ApprovedBy FROM PolicyTree WHERE NodeType = 'Policy' ORDER BY ApprovedBy ASC"
                    dt = mainForm.PMFile.Database.ExecuteReader(sql)
                    For k = 0 To dt.Rows.Count - 1
                        dr = dt.Rows(k)
                        If Not IsDBNull(dr.Item("ApprovedBy")) AndAlso Not String.IsNullOrEmpty(CType(dr.Item("ApprovedBy"), String)) Then
                            Dim node As New Crownwood.DotNetMagic.Controls.Node(CType(dr.Item("ApprovedBy"), String))
                            node.Image = mainForm.ImagList1.Images(23)
                            node.Tag = dr.Item("ApprovedBy").ToString
                            treeControl1.Nodes.Add(node)
                        End If
                    Next
            End Select

        Catch ex As Exception
            ' Any exception not caught by the inner Tags Try, such as a failed query in another
            ' case, is shown to the user. The tree keeps whatever nodes were added before the
            ' failure.
            MessageBox.Show(ex.Message, "Error in RefreshTreeControl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try

    End Sub
#End Region

End Class
