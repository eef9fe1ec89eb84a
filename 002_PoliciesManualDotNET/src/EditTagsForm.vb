Imports System.Data.oledb
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Loads the manual's Tags table into an in-memory DataTable, shows it in the tree through a
''' TagTree helper, and routes every add, rename, delete and reorder through that helper, so all
''' edits stay in the table until OK writes them back with one adapter Update. The owner must set
''' MainForm before the form loads, because Load takes the connection from it and the message boxes
''' use its ProdTitle. Selecting a node records its id in CurTagsId, and the Save, Delete, Up and
''' Down actions all use that id. After each successful action the tree is rebuilt and the same id
''' is selected again, so the selection survives the rebuild. A pending rename is tracked with
''' _tagTextChanged, and the user is asked about it when they move to another node.
''' </summary>
Public Class EditTagsForm
    Private _mainForm As MainForm
    Private _ds As DataSet
    Private _cn As OleDbConnection
    Private _da As OleDbDataAdapter
    Private _cb As OleDbCommandBuilder
    Private _dt As DataTable
    Private _tagTree As TagTree
    ''' <summary>
    ''' Set by any key except Enter in the name box and cleared by Save or by the prompt in
    ''' AfterSelect.
    ''' </summary>
    Private _tagTextChanged As Boolean

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub EditTagsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' OK and Cancel close the connection and set it to Nothing, so this only closes a
        ' connection left open by other ways of closing.
        If _cn IsNot Nothing Then _cn.Close()
    End Sub

    Private Sub EditTagsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Edit Tags"
            deleteButton.Enabled = False
            upButton.Enabled = False
            downButton.Enabled = False
            tagGroupBox.Enabled = False

            ' создаём DataSet для заполнения таблицами
            _ds = New DataSet()

            ' создаём соединение с базой данных
            _cn = _mainForm.PMFile.Database.Connection

            ' открываем соединение
            _cn.Open()

            ' создаём объект DataAdapter, который будет выполнять для базы SELECT и UPDATE
            _da = New OleDbDataAdapter("SELECT * FROM Tags ORDER BY TagOrder ASC", _cn)
            ' The builder generates INSERT, UPDATE and DELETE commands from the SELECT, which is
            ' what lets the single Update call in OkButton_Click write every kind of row change.
            _cb = New OleDbCommandBuilder(_da)

            ' заполняем DataSet структурой таблиц из указанной базы
            _da.FillSchema(_ds, SchemaType.Source)

            ' путь к таблице в объекте DataSet
            _dt = _ds.Tables("Table")
            ' FillSchema without a table name creates a table called "Table". Renaming it lets
            ' Fill(_ds, "Tags") load rows into this same schema-bearing table instead of creating
            ' a second one.
            _dt.TableName = "Tags"

            ' заполняем таблицы из базы
            _da.Fill(_ds, "Tags")

            TreeControl1.SetTreeControlStyle(TreeControlStyles.Office2007)
            TreeControl1.Indicators = Indicators.None
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.None
            TreeControl1.IgnoreEnsureDisplayedH = True
            TreeControl1.SelectMode = SelectMode.BorderColors

            _tagTree = New TagTree(_dt, TreeControl1)
            _tagTree.MainForm = _mainForm
            _tagTree.RefreshTagTree()

            ' Runs the first selection on a later tick rather than inside Load.
            Timer1.Enabled = True
        Catch ex As Exception
            If _cn IsNot Nothing Then _cn.Close() : _cn = Nothing
            MessageBox.Show(ex.Message, "Error in EditTagsForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Try
            ' Nothing reaches the database before this call. Cancel discards every add, rename, delete
            ' and move simply because Update is never called.
            _da.Update(_dt)
            Me.DialogResult = DialogResult.OK
            If _cn IsNot Nothing Then _cn.Close() : _cn = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OkButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = DialogResult.Cancel
        If _cn IsNot Nothing Then _cn.Close() : _cn = Nothing
        Me.Close()
    End Sub

    Private Sub addTagButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addTagButton.Click
        Dim tagsId As Integer
        ' The tree is rebuilt and tagsId selected only when AddNewTag reports success.
        If _tagTree.AddNewTag(tagsId) Then
            _tagTree.RefreshTagTree()
            _tagTree.SelectTreeNode(tagsId)
        End If
    End Sub

    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        Try
            If _tagTextChanged Then
                ' The flag is cleared before the prompt, so any AfterSelect raised by the refresh
                ' and reselect below does not ask again.
                _tagTextChanged = False
                If MessageBox.Show("Would you like to save the change in tag name?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' CurTagsId has not yet been updated to the new node (see below), so the name
                    ' is saved against the previously selected tag.
                    SaveTagDetails()
                    _tagTree.RefreshTagTree()
                    _tagTree.SelectTreeNode(CInt(e.Node.Tag))
                End If
            End If

            _tagTree.CurTagsId = CInt(e.Node.Tag)

            deleteButton.Enabled = True
            upButton.Enabled = True
            downButton.Enabled = True
            tagGroupBox.Enabled = True
            addTagToolStripMenuItem.Enabled = True

            ' A node without a parent is a root. Its context-menu delete and move items are
            ' disabled.
            If e.Node.Parent Is Nothing Then
                deleteToolStripMenuItem.Enabled = False
                moveUpToolStripMenuItem.Enabled = False
                moveDownToolStripMenuItem.Enabled = False
            Else
                deleteToolStripMenuItem.Enabled = True
                moveUpToolStripMenuItem.Enabled = True
                moveDownToolStripMenuItem.Enabled = True
            End If

            tagNameTextBox.Text = e.Node.Text
            ' Selecting and focusing the text lets the user type over the name right away.
            tagNameTextBox.SelectAll()
            tagNameTextBox.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterSelect", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Trims the name, then rejects it if it is blank or already used, restoring the selected
    ''' node's text and returning False. For example, "  " trims to "" and is refused. Otherwise it
    ''' returns the result of UpdateTagDetails.
    ''' </summary>
    Private Function SaveTagDetails() As Boolean
        If String.IsNullOrEmpty(tagNameTextBox.Text.Trim()) Then
            tagNameTextBox.Text = TreeControl1.SelectedNode.Text
            MessageBox.Show("Please, type tag name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If

        If _tagTree.SameTagNameExists(tagNameTextBox.Text.Trim()) Then
            tagNameTextBox.Text = TreeControl1.SelectedNode.Text
            MessageBox.Show("The same tag name already exists.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return _tagTree.UpdateTagDetails(tagNameTextBox.Text.Trim())
    End Function

    Private Sub saveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveButton.Click
        Try
            ' Cleared even if the save fails, so AfterSelect will not prompt for this edit.
            _tagTextChanged = False

            If SaveTagDetails() Then
                _tagTree.RefreshTagTree()
                _tagTree.SelectTreeNode(_tagTree.CurTagsId)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in saveButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub tagNameTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tagNameTextBox.KeyDown
        ' Any key other than Enter sets the flag, including arrows and Shift, which change no
        ' text.
        If e.KeyCode = Keys.Enter Then saveButton.PerformClick() Else _tagTextChanged = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes the tick run only once.
        Timer1.Enabled = False
        _tagTree.SelectTreeNode(0)
    End Sub

    Private Sub deleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteButton.Click
        ' Reselects whatever id CurTagsId holds after the delete.
        If _tagTree.DeleteTagTreeNode(_tagTree.CurTagsId) Then
            _tagTree.RefreshTagTree()
            _tagTree.SelectTreeNode(_tagTree.CurTagsId)
        End If
    End Sub

    Private Sub upButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upButton.Click
        ' Moves act on CurTagsId. The refresh and reselect keep the moved tag selected.
        If _tagTree.MoveUpTreeNode() Then
            _tagTree.RefreshTagTree()
            _tagTree.SelectTreeNode(_tagTree.CurTagsId)
        End If
    End Sub

    Private Sub downButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles downButton.Click
        If _tagTree.MoveDownTreeNode() Then
            _tagTree.RefreshTagTree()
            _tagTree.SelectTreeNode(_tagTree.CurTagsId)
        End If
    End Sub
End Class
