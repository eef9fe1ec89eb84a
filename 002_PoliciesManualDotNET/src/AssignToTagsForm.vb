''' <summary>
''' Lets the user choose which tags a policy is assigned to, showing every tag in ListView1 and the
''' assigned ones in ListView2. The caller sets MainForm and TagsArrayList before showing the
''' dialog, because Load reads the Tags table through the main form's database. Load fills ListView2
''' from the id list first, then ListView1, whose items are italicized and tinted when their id is
''' already in ListView2. Add and Remove change only ListView2 and then rebuild ListView1, and the
''' italic style is what later decides whether Add is enabled. OK and Cancel only set DialogResult
''' and close.
''' </summary>
Public Class AssignToTagsForm

    Private _mainForm As MainForm
    ''' <summary>
    ''' Every row of Tags ordered by TagOrder, reloaded after the tag editor closes with OK.
    ''' </summary>
    Private _tagDataTable As DataTable
    ''' <summary>
    ''' Tag ids assigned when the dialog opens, replaced by the ids in ListView2 before the rebuild
    ''' after the tag editor, and read only by PopulateListView2; Nothing leaves ListView2 empty.
    ''' </summary>
    Private _tagsArrayList As ArrayList

    Public WriteOnly Property TagsArrayList() As ArrayList
        Set(ByVal Value As ArrayList)
            _tagsArrayList = Value
        End Set
    End Property

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            _mainForm = Value
        End Set
    End Property

    Private Sub AssignToTagsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Assign the " & Terminology.Policy & " to Tags"

        ListView1.FullRowSelect = True
        ListView1.MultiSelect = False
        ListView1.View = View.Details
        ListView1.HeaderStyle = ColumnHeaderStyle.None
        ' Scales the column width with the screen DPI, so at 144 DPI it is 160 * 1.5 = 240 pixels.
        Dim width1 As Integer = CInt(160 * (GCurDpi / 96))
        ListView1.Columns.Add("Full Name", width1, HorizontalAlignment.Left)
        ListView1.LabelEdit = False
        ListView1.HideSelection = False
        ListView2.FullRowSelect = True
        ListView2.MultiSelect = False
        ListView2.View = View.Details
        ListView2.HeaderStyle = ColumnHeaderStyle.None
        ListView2.Columns.Add("Full Name", width1, HorizontalAlignment.Left)
        ListView2.LabelEdit = False
        ListView2.HideSelection = False

        _tagDataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM Tags ORDER BY TagOrder ASC")

        ' ListView2 must be filled first because RefreshListView1 marks items by looking up their
        ' ids in ListView2.
        PopulateListView2()

        RefreshListView1()
    End Sub

    Private Sub RefreshListView1()
        ListView1.Items.Clear()
        For i As Integer = 0 To _tagDataTable.Rows.Count - 1
            Dim tagRow As DataRow = _tagDataTable.Rows(i)
            Dim newItem As ListViewItem = ListView1.Items.Add(tagRow("TagName"))
            ' Each item carries its TagsID as an Integer so DoesExistInCurrentList can match it
            ' against ListView2.
            newItem.Tag = CInt(tagRow("TagsID"))
            ' If the tag is already present in the current list, italicize it and change backcolor
            If DoesExistInCurrentList(CInt(tagRow("TagsID"))) Then
                Dim itemFont As Font = newItem.Font
                newItem.Font = New Font(itemFont, FontStyle.Italic)
                newItem.BackColor = Color.LightGoldenrodYellow
            End If

        Next
        ' Rebuilding the list clears the selection, so Add stays off until the user picks an item
        ' that is not italic.
        addButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Linear scan of the ListView2 item Tags; returns False when ListView2 is empty.
    ''' </summary>
    Private Function DoesExistInCurrentList(ByVal tagsId As Integer) As Boolean
        Dim exists As Boolean = False
        For i As Integer = 0 To ListView2.Items.Count - 1
            Dim tagsIdFromTag As Integer = CInt(ListView2.Items(i).Tag)
            If tagsId = tagsIdFromTag Then
                exists = True
                Exit For
            End If
        Next
        Return exists
    End Function

    Private Sub PopulateListView2()
        ListView2.Items.Clear()
        If _tagsArrayList IsNot Nothing Then
            Dim sql As String
            For i As Integer = 0 To _tagsArrayList.Count - 1
                ' One query per id; an id with no matching row is skipped, so ListView2 can hold
                ' fewer items than the list.
                sql = "SELECT * FROM Tags WHERE TagsID = " & CLng(_tagsArrayList.Item(i)).ToString
                Dim tagTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
                If tagTable.Rows.Count > 0 Then
                    Dim newItem As ListViewItem = ListView2.Items.Add(tagTable.Rows(0)("TagName"))
                    newItem.Tag = CInt(tagTable.Rows(0)("TagsID"))
                End If
            Next
        End If
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub addButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addButton.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim newItem As ListViewItem = ListView2.Items.Add(ListView1.SelectedItems(0).Text)
            ' Copies the TagsID so DoesExistInCurrentList finds the new item and the rebuild below
            ' italicizes its source row.
            newItem.Tag = ListView1.SelectedItems(0).Tag
        End If
        RefreshListView1()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Enable/disable addButton based on whether or not the selected tag is already present in the current list
        If ListView1.SelectedItems.Count > 0 Then
            ' Relies on RefreshListView1 italicizing assigned tags; an empty selection leaves the
            ' button as it was.
            If ListView1.SelectedItems(0).Font.Style <> FontStyle.Italic Then
                addButton.Enabled = True
            Else
                addButton.Enabled = False
            End If
        End If
    End Sub

    Private Sub removeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles removeButton.Click
        If ListView2.SelectedItems.Count > 0 Then
            ListView2.SelectedItems(0).Remove()
        End If
        RefreshListView1()
    End Sub

    Private Sub editTagsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles editTagsButton.Click
        Dim editForm As New EditTagsForm
        editForm.MainForm = _mainForm
        If editForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' After the sync, both lists are rebuilt from the database, with ListView2 taken from
            ' the ids it held before the editor opened.
            Dim currentIds As New ArrayList
            For Each item As ListViewItem In ListView2.Items
                currentIds.Add(item.Tag)
            Next
            _tagsArrayList = currentIds
            TagTree.SyncBetweenTagsAndPolicyTreeTags(_mainForm)
            ' Just refresh _tagDataTable locally instead of updating the tree on mainform
            _tagDataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM Tags ORDER BY TagOrder ASC")
            PopulateListView2()
            RefreshListView1()
        End If
    End Sub
End Class
