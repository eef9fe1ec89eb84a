Imports Node = Crownwood.DotNetMagic.Controls.Node

Public Class TagTree

    ''' <summary>
    ''' The caller's Tags table. Edits here change its rows in memory only. Deleted rows stay in it
    ''' with RowState Deleted.
    ''' </summary>
    Private _tagsDataTable As DataTable
    Private _treeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Private _mainForm As MainForm
    ''' <summary>
    ''' Rows from the last RefreshTagTree, sorted by TagOrder. AddChildNodes walks this array.
    ''' </summary>
    Private _foundRows() As DataRow
    ''' <summary>
    ''' Id of the tag being edited. SameTagNameExists and UpdateTagDetails act on it, and
    ''' DeleteTagTreeNode resets it to 0.
    ''' </summary>
    Private _curTagsId As Integer

    Public Property CurTagsId() As Integer
        Get
            Return _curTagsId
        End Get
        Set(ByVal value As Integer)
            _curTagsId = value
        End Set
    End Property


    ''' <summary>
    ''' Must be set before RefreshTagTree, because AddChildNodes takes node icons from this form.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Runs one query per id against the open policy file's database and maps each found id to its
    ''' TagName. Ids with no row are left out. A repeated id in the list makes Dictionary.Add throw.
    ''' </summary>
    Public Shared Function GetTagNamesDic(ByVal mainForm As MainForm, ByVal TagsIdsArrayList As ArrayList) As Dictionary(Of Integer, String)
        Dim tagNamesDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        Dim foundTagsDataTable As DataTable
        Dim selectTagNamesSQL As String

        For x As Integer = 0 To TagsIdsArrayList.Count - 1
            selectTagNamesSQL = "SELECT * FROM Tags WHERE TagsID = " & TagsIdsArrayList.Item(x)

            foundTagsDataTable = mainForm.PMFile.Database.ExecuteReader(selectTagNamesSQL)

            If foundTagsDataTable.Rows.Count > 0 Then
                tagNamesDic.Add(TagsIdsArrayList.Item(x), foundTagsDataTable.Rows(0).Item("TagName"))
            End If
        Next

        Return tagNamesDic

    End Function

    ' Remove deleted tags from PolicyTreeTags table
    Public Shared Sub SyncBetweenTagsAndPolicyTreeTags(ByVal mainForm As MainForm)
        ' Reads the distinct tag ids used in PolicyTreeTags and the whole Tags table, then deletes
        ' the PolicyTreeTags rows of every id missing from Tags. For example, if used ids are 2
        ' and 5 and Tags holds only 2, all rows with TagsID 5 go. This works on the database, not
        ' on _tagsDataTable, so unsaved in-memory tag edits are not seen.
        Dim selectSQL As String = "SELECT DISTINCT TagsID FROM PolicyTreeTags ORDER BY TagsID ASC"
        Dim foundTagsDataTable As DataTable = mainForm.PMFile.Database.ExecuteReader(selectSQL)

        selectSQL = "SELECT * FROM Tags"
        Dim tagsDataTable As DataTable = mainForm.PMFile.Database.ExecuteReader(selectSQL)

        Dim foundTagsDataRows() As DataRow

        For x As Integer = 0 To foundTagsDataTable.Rows.Count - 1
            foundTagsDataRows = tagsDataTable.Select("TagsID = " & foundTagsDataTable.Rows(x).Item("TagsID"))
            If foundTagsDataRows.GetLength(0) = 0 Then ' not found
                selectSQL = "DELETE FROM PolicyTreeTags WHERE TagsID = " & foundTagsDataTable.Rows(x).Item("TagsID")
                mainForm.PMFile.Database.ExecuteNonQuery(selectSQL)
            End If
        Next
    End Sub

    Public Sub RefreshTagTree()
        Try

            _treeControl1.Nodes.Clear()
            ' The empty filter takes all rows, sorted by TagOrder, so nodes appear in the user's
            ' chosen order.
            _foundRows = _tagsDataTable.Select("", "TagOrder ASC")

            AddChildNodes()

            _treeControl1.GroupAutoCollapse = False
            _treeControl1.ExpandAll()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshTagTree", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub AddChildNodes()
        Dim myNode As Node = Nothing
        Dim foundRow As DataRow

        ' Each tag becomes a root-level node holding its TagsID in Tag, so the tree is a flat list
        ' with no nesting.
        For x As Integer = 0 To _foundRows.GetLength(0) - 1
            foundRow = _foundRows(x)

            If Not foundRow.RowState = DataRowState.Deleted Then
                myNode = New Node
                myNode.Text = foundRow.Item("TagName")
                myNode.Image = _mainForm.ImagList1.Images(1)
                myNode.Tag = foundRow.Item("TagsID")

                _treeControl1.Nodes.Add(myNode)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Adds a row named "New Tag" after the last TagOrder and returns its id through newTagsId. It
    ''' does not add a node; the tree changes only on the next RefreshTagTree.
    ''' </summary>
    Public Function AddNewTag(ByRef newTagsId As Integer) As Boolean
        Try
            Dim foundRows() As DataRow

            'Add a new row
            Dim newRow As DataRow = _tagsDataTable.NewRow
            newRow.Item("TagName") = "New Tag"
            newRow.Item("TagOrder") = GetNextTagOrder()

            _tagsDataTable.Rows.Add(newRow)

            ' The row with the largest TagsID after the add is taken as the one just added.
            foundRows = _tagsDataTable.Select("", "TagsID ASC")

            newTagsId = foundRows(foundRows.GetLength(0) - 1).Item("TagsID")

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewTag", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns one more than the largest TagOrder, or 1 for an empty table. For example, orders 1,
    ''' 2 and 3 give 4.
    ''' </summary>
    Private Function GetNextTagOrder() As Integer
        Dim foundRows As DataRow()
        Dim foundRow As DataRow

        foundRows = _tagsDataTable.Select("", "TagOrder ASC")

        If foundRows.GetLength(0) > 0 Then
            foundRow = foundRows(foundRows.GetLength(0) - 1)
            Return foundRow.Item("TagOrder") + 1
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' 0 selects the first node, if any. A positive id selects the first top-level node whose Tag
    ''' matches. Negative or unknown ids change nothing.
    ''' </summary>
    Public Sub SelectTreeNode(ByVal TagsId As Integer)

        If TagsId = 0 Then
            If _treeControl1.Nodes.Count > 0 Then _treeControl1.Nodes(0).Select()
        ElseIf TagsId > 0 Then
            Dim myNode As Node
            For x As Integer = 0 To _treeControl1.Nodes.Count - 1
                myNode = _treeControl1.Nodes(x)
                If CInt(myNode.Tag) = TagsId Then
                    myNode.Select()
                    Exit For
                End If
            Next
        End If

        Return

    End Sub

    'Checks to see if the tag name already exists
    Public Function SameTagNameExists(ByVal tagName As String) As Boolean
        Try
            Dim foundRows As DataRow()
            Dim flagFound As Boolean = False

            ' Quotes in the name are doubled so the filter expression stays valid. The current tag
            ' is excluded, so keeping its own name is not a clash.
            foundRows = _tagsDataTable.Select("TagName = '" & Replace(tagName, "'", "''") & "' AND TagsID <> " & _curTagsId)

            If foundRows.GetLength(0) > 0 Then
                ' The placeholder "New Tag", in any case, never counts as a duplicate, so several
                ' unrenamed new tags may coexist.
                If String.Compare(tagName, "New Tag", True) <> 0 Then
                    flagFound = True
                End If
            End If

            Return flagFound

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SameTagNameExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            ' On error it reports True, treating the name as taken.
            Return True
        End Try

    End Function

    'Updates the tag details in the Tags table in the Policy Database
    Public Function UpdateTagDetails(ByVal tagName As String) As Boolean
        Try
            Dim foundRows As DataRow()

            ' If _curTagsId matches no row, foundRows(0) throws, and the method shows the error
            ' and returns False.
            foundRows = _tagsDataTable.Select("TagsID = " & _curTagsId)
            foundRows(0).Item("TagName") = tagName

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateTagDetails", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try

    End Function


    'Delete Tag from the Tags Table and Tag Tree
    Public Function DeleteTagTreeNode(ByVal tagsId As Integer) As Boolean
        Try
            Dim foundRows As DataRow()

            ' Ids of 0 or less, and ids not found, change nothing but still return True.
            If tagsId > 0 Then

                foundRows = _tagsDataTable.Select("TagsID = " & tagsId)
                If foundRows.GetLength(0) > 0 Then
                    'Delete the actual Tag and any update/insert done on it
                    Dim foundRow As DataRow = foundRows(0)
                    ' Other tags keep their TagOrder values, so the sequence can have a gap until
                    ' the next move renumbers it.
                    foundRow.Delete()

                    _curTagsId = 0
                End If

            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTagTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try
    End Function


    'Moves the Tag Node up one.
    Public Function MoveUpTreeNode() As Boolean
        ' Builds the new order as a list of ids. Position newTagOrder gets the selected id, and
        ' every other position takes the next id from the TagOrder-sorted rows. TagOrder is then
        ' rewritten from the list. For example, with A, B, C and C selected at order 3,
        ' newTagOrder is 2, the list is A, C, B, and the orders become 1, 2, 3. A tag at order 1
        ' gives 0, and nothing changes.
        Dim foundRow As DataRow
        Dim foundRows() As DataRow
        Dim origTagOrder As Integer
        Dim newTagOrder As Integer

        Try
            If Not _treeControl1.SelectedNode Is Nothing Then
                foundRows = _tagsDataTable.Select("TagsID = " & CInt(_treeControl1.SelectedNode.Tag))
                If foundRows.GetLength(0) > 0 Then
                    foundRow = foundRows(0)
                Else
                    Return False
                End If

                foundRows = _tagsDataTable.Select("", "TagOrder ASC")
                origTagOrder = Array.IndexOf(foundRows, foundRow) + 1
                newTagOrder = origTagOrder - 1

                ' Positions in the list follow the row's place in TagOrder-sorted order, so gaps
                ' in the TagOrder values do not matter.
                If newTagOrder > 0 Then


                    Dim counter As Integer
                    Dim rowIndex As Integer

                    foundRows = _tagsDataTable.Select("", "TagOrder ASC")

                    Dim newArrayList As ArrayList = New ArrayList

                    Do
                        counter += 1
                        If counter = newTagOrder Then
                            newArrayList.Add(CInt(_treeControl1.SelectedNode.Tag))
                        Else
                            ' Skips the selected row wherever it falls in sorted order, since it
                            ' has already been placed at newTagOrder.
                            Do While foundRows(rowIndex).Item("TagsID") = CInt(_treeControl1.SelectedNode.Tag)
                                rowIndex += 1
                            Loop
                            newArrayList.Add(foundRows(rowIndex).Item("TagsID"))
                            rowIndex += 1
                        End If
                    Loop While counter < foundRows.GetLength(0)

                    ' Every tag is renumbered from 1 up to the count, in list order. The tree is
                    ' not refreshed here.
                    For x As Integer = 0 To newArrayList.Count - 1
                        foundRows = _tagsDataTable.Select("TagsID = " & newArrayList(x))
                        foundRows(0).Item("TagOrder") = x + 1
                    Next
                End If
            End If


            Return True


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveUpTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try
    End Function


    'Moves the Tag Node down one.
    Public Function MoveDownTreeNode() As Boolean
        ' Mirrors MoveUpTreeNode with the target position at origTagOrder + 1. The move happens
        ' only while that target does not exceed the row count. For example, with A, B, C and A
        ' selected, the list becomes B, A, C.
        Dim foundRow As DataRow
        Dim foundRows() As DataRow
        Dim origTagOrder As Integer
        Dim newTagOrder As Integer

        Try
            If Not _treeControl1.SelectedNode Is Nothing Then
                foundRows = _tagsDataTable.Select("TagsID = " & CInt(_treeControl1.SelectedNode.Tag))
                If foundRows.GetLength(0) > 0 Then
                    foundRow = foundRows(0)
                Else
                    Return False
                End If

                foundRows = _tagsDataTable.Select("", "TagOrder ASC")
                origTagOrder = Array.IndexOf(foundRows, foundRow) + 1
                newTagOrder = origTagOrder + 1

                If newTagOrder <= foundRows.GetLength(0) Then

                    Dim counter As Integer
                    Dim rowIndex As Integer
                    Dim newArrayList As ArrayList = New ArrayList


                    Do
                        counter += 1
                        If counter = newTagOrder Then
                            newArrayList.Add(CInt(_treeControl1.SelectedNode.Tag))
                        Else
                            Do While foundRows(rowIndex).Item("TagsID") = CInt(_treeControl1.SelectedNode.Tag)
                                rowIndex += 1
                            Loop
                            newArrayList.Add(foundRows(rowIndex).Item("TagsID"))
                            rowIndex += 1
                        End If
                    Loop While counter < foundRows.GetLength(0)

                    For x As Integer = 0 To newArrayList.Count - 1
                        foundRows = _tagsDataTable.Select("TagsID = " & newArrayList(x))
                        foundRows(0).Item("TagOrder") = x + 1
                    Next
                End If
            End If


            Return True


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveDownTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both arguments are kept as given. MainForm must still be assigned through its property
    ''' before RefreshTagTree.
    ''' </summary>
    Public Sub New(ByVal tagDataTable As DataTable, ByVal treeControl1 As Crownwood.DotNetMagic.Controls.TreeControl)
        _tagsDataTable = tagDataTable
        _treeControl1 = treeControl1

    End Sub

End Class
