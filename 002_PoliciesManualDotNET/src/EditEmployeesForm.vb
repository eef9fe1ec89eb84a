Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Keeps an in-memory copy of the staff tree table, lets EmployeeTree edit it through the tree
''' control, and writes the table back to the database only when OK is pressed. The three
''' default-name combo boxes are rebuilt from that same table after every tree change.
''' </summary>
Public Class EditEmployeesForm
    Private _mainForm As MainForm
    ''' <summary>
    ''' Must be set before the form is shown, because Load reads the employee database location and
    ''' product title from it and hands it on to EmployeeTree.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property
    ' create variables
    Private _ds As DataSet
    ''' <summary>
    ''' Opened in Load and closed by OK, Cancel or FormClosing, whichever runs first.
    ''' </summary>
    Private _cn As OleDbConnection
    Private _da As OleDbDataAdapter
    ''' <summary>
    ''' Generates the INSERT, UPDATE and DELETE commands that _da.Update uses. It derives them from
    ''' the SELECT text, so that query must keep returning the table's key column.
    ''' </summary>
    Private _cb As OleDbCommandBuilder
    ''' <summary>
    ''' The one DataTable that the tree, the combo boxes and the final save all share. Rows deleted
    ''' in memory keep RowState Deleted until the update, so every loop over it skips them.
    ''' </summary>
    Private _dt As DataTable
    Private _createByDtRow As DataRow
    Private _modifiedByDtRow As DataRow
    ''' <summary>
    ''' False while the combo boxes are being rebuilt, so their SelectedIndexChanged handlers don't
    ''' rewrite the CreatedBy, ModifiedBy and ApprovedBy flags during the rebuild.
    ''' </summary>
    Private _isFormLoaded As Boolean
    Private _employeeTree As EmployeeTree
    ''' <summary>
    ''' Each of these lists runs parallel to its combo box. Item n holds the EmployeeTreeID of the
    ''' entry shown at combo index n.
    ''' </summary>
    Private _createdByArrayList As ArrayList
    Private _modifiedByArrayList As ArrayList
    Private _approvedByArrayList As ArrayList
    ''' <summary>
    ''' Set by key presses in the group or employee text boxes. A set flag makes the next selection
    ''' change or OK ask whether to save the pending edit.
    ''' </summary>
    Private _groupTextChanged As Boolean
    Private _employeeTextChanged As Boolean
    ''' <summary>
    ''' Tag of the most recently selected tree node. It is reassigned at the very start of
    ''' AfterSelect.
    ''' </summary>
    Private _selEmpNodeInfo1 As EmployeeTree.EmpNodeInfo
    ''' <summary>
    ''' Loaded from the EmployeeDetailsSetting table by UpdateEmployeeDetailsLabels and passed to
    ''' the settings dialog as its starting state.
    ''' </summary>
    Private _isFNameRequired As Boolean
    Private _isLNameRequired As Boolean
    Private _isEmailRequired As Boolean

    ''' <summary>
    ''' Covers the title-bar close path. OK and Cancel have already closed the connection and set it
    ''' to Nothing.
    ''' </summary>
    Private Sub EditEmployeesForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If _cn IsNot Nothing Then
            _cn.Close()
        End If
    End Sub
    Private Sub EditEmployeesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Edit Employees"

            ' All editing controls start disabled, and AfterSelect enables the ones that fit the
            ' selected node type.
            addGroupButton.Enabled = False
            addEmployeeButton.Enabled = False
            deleteButton.Enabled = False
            upButton.Enabled = False
            downButton.Enabled = False
            changeAllPoliciesCheckBox.Checked = True
            ' Update employee detail labels
            UpdateEmployeeDetailsLabels()
            groupGroupBox.Enabled = False
            employeeGroupBox.Enabled = False
            ' Set Employee database location text box 
            curFilePathTextBox.Text = Path.Combine(_mainForm.PMFile.EmployeeDbFilePath, _mainForm.PMFile.EmployeeDbFileName)

            _ds = New DataSet
            ' The connection comes from the shared EmpListDb object and is opened here for the
            ' life of the dialog.
            _cn = BradanorCommData.EmpListDb.Connection
            _cn.Open()
            _da = New OleDb.OleDbDataAdapter("SELECT * FROM EmployeeTree ORDER BY NodeOrder ASC", _cn)
            _cb = New OleDbCommandBuilder(_da)

            ' FillSchema runs before Fill so the table carries the primary key, which _dt.Select
            ' lookups and the command builder's updates need. FillSchema names the table "Table",
            ' so the table is renamed to let the following Fill load rows into that same table.
            _da.FillSchema(_ds, SchemaType.Source)
            _dt = _ds.Tables("Table")
            _dt.TableName = "EmployeeTree"
            _da.Fill(_ds, "EmployeeTree")
            ' Set employee tree view properties
            TreeControl1.SetTreeControlStyle(TreeControlStyles.Standard)
            TreeControl1.Indicators = Indicators.None
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.None
            TreeControl1.IgnoreEnsureDisplayedH = True
            TreeControl1.SelectMode = SelectMode.Default
            ' Create Employee tree object
            _employeeTree = New EmployeeTree(_dt, TreeControl1)
            _employeeTree.MainForm = _mainForm
            ' Populate employee tree view from employee database and select the last selected employee node
            _employeeTree.RefreshEmployeeTree()
            ' Start timer for selecting the last selected node in policy type combo box
            Timer1.Enabled = True
            PopulateCreatedModifiedApprovedByComboBoxes()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditEmployeesForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first settings row and appends an asterisk to each label whose detail is flagged
    ''' required. If the table has no rows, the labels and flags keep their earlier values.
    ''' </summary>
    Private Sub UpdateEmployeeDetailsLabels()
        Try
            Dim dtRow As DataRow
            Dim dt As DataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM EmployeeDetailsSetting")
            If dt.Rows.Count > 0 Then
                dtRow = dt.Rows(0)
                ' Update First Name label
                If CBool(dtRow("FName")) = True Then
                    _isFNameRequired = True
                    Label6.Text = "First Name:*"
                    ' Refresh repaints the label at once. This matters when the method runs again
                    ' after the settings dialog closes.
                    Label6.Refresh()
                Else
                    _isFNameRequired = False
                    Label6.Text = "First Name:"
                    Label6.Refresh()
                End If
                ' Update Last Name label
                If CBool(dtRow("LName")) = True Then
                    _isLNameRequired = True
                    Label7.Text = "Last Name:*"
                    Label7.Refresh()
                Else
                    _isLNameRequired = False
                    Label7.Text = "Last Name:"
                    Label7.Refresh()
                End If
                ' Update Email Address label
                If CBool(dtRow("Email")) = True Then
                    _isEmailRequired = True
                    Label8.Text = "Email Address:*"
                    Label8.Refresh()
                Else
                    _isEmailRequired = False
                    Label8.Text = "Email Address:"
                    Label8.Refresh()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateEmployeeDetailsLabels", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds all three combo boxes from the non-deleted Employee rows, in NodeOrder order. Each
    ''' box preselects the row whose matching flag is True. If no row is flagged, Items.Clear leaves
    ''' SelectedIndex at -1.
    ''' </summary>
    Private Sub PopulateCreatedModifiedApprovedByComboBoxes()
        Try
            Dim i, cnt, count As Integer
            Dim isSelected As Boolean
            Dim drow As DataRow

            _isFormLoaded = False
            ' Populate created by combo box
            With ComboBox1
                .Items.Clear()
                isSelected = False
                count = 0
                _createdByArrayList = New ArrayList
                For i = 0 To _dt.Rows.Count - 1
                    drow = _dt.Rows(i)
                    ' Fields of a row marked Deleted cannot be read, so such rows are skipped
                    ' before NodeType is touched. Rows whose Deleted column is set are also left
                    ' out of the list.
                    If (drow.RowState <> DataRowState.Deleted) Then
                        If (String.Compare(drow("NodeType").ToString, "Employee", True) = 0) AndAlso CBool(Not drow("Deleted")) Then
                            If Not IsDBNull(drow("CreatedBy")) Then
                                ' cnt is overwritten on every flagged row, so the last flagged row
                                ' wins. For example, with rows A(False), B(True), C(True), cnt
                                ' ends at 2 and C is selected.
                                If CBool(drow("CreatedBy")) = True Then
                                    isSelected = True
                                    cnt = count
                                End If
                            End If
                            .Items.Add(drow("LastName") & ", " & drow("FirstName"))
                            _createdByArrayList.Add(drow("EmployeeTreeID"))
                            count += 1
                        End If
                    End If
                Next i
                If isSelected = True Then
                    ' Setting SelectedIndex raises SelectedIndexChanged, but the handler does
                    ' nothing because _isFormLoaded is still False.
                    .SelectedIndex = cnt
                End If
            End With ' ComboBox1
            ' Populate modified by combo box
            With ComboBox2
                .Items.Clear()
                isSelected = False
                count = 0
                _modifiedByArrayList = New ArrayList
                For i = 0 To _dt.Rows.Count - 1
                    drow = _dt.Rows(i)
                    If (drow.RowState <> DataRowState.Deleted) Then
                        If (String.Compare(drow("NodeType").ToString, "Employee", True) = 0) AndAlso CBool(Not drow("Deleted")) Then
                            If Not IsDBNull(drow("ModifiedBy")) Then
                                If CBool(drow("ModifiedBy")) = True Then
                                    isSelected = True
                                    cnt = count
                                End If
                            End If
                            .Items.Add(drow("LastName") & ", " & drow("FirstName"))
                            _modifiedByArrayList.Add(drow("EmployeeTreeID"))
                            count += 1
                        End If
                    End If
                Next i
                If isSelected = True Then
                    .SelectedIndex = cnt
                End If
            End With ' ComboBox2
            ' Populate approved by combo box
            With ComboBox3
                .Items.Clear()
                isSelected = False
                count = 0
                _approvedByArrayList = New ArrayList
                For i = 0 To _dt.Rows.Count - 1
                    drow = _dt.Rows(i)
                    If (drow.RowState <> DataRowState.Deleted) Then
                        If (String.Compare(drow("NodeType").ToString, "Employee", True) = 0) AndAlso CBool(Not drow("Deleted")) Then
                            If Not IsDBNull(drow("ApprovedBy")) Then
                                If CBool(drow("ApprovedBy")) = True Then
                                    isSelected = True
                                    cnt = count
                                End If
                            End If
                            .Items.Add(drow("LastName") & ", " & drow("FirstName"))
                            _approvedByArrayList.Add(drow("EmployeeTreeID"))
                            count += 1
                        End If
                    End If
                Next i
                If isSelected = True Then
                    .SelectedIndex = cnt
                End If
            End With ' ComboBox3
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateCreatedModifiedApprovedByComboBoxes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs in Finally so the combo handlers work again even if the rebuild failed partway.
            _isFormLoaded = True
        End Try
    End Sub
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Each flag is cleared before the question is asked, so the question comes up once, and
        ' answering No drops the pending edit.
        If (_groupTextChanged = True) Then
            _groupTextChanged = False
            If (MessageBox.Show("Would you like to save the change in group name?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                ' Save group details
                SaveGroupDetails()
                ' Populate employee tree view from employee database
                _employeeTree.RefreshEmployeeTree()
                ' Find the employee nodeid and highlights the tree node
                _employeeTree.SelectTreeNode(_selEmpNodeInfo1.EmployeeTreeId)
                PopulateCreatedModifiedApprovedByComboBoxes()
            End If
        End If
        If (_employeeTextChanged = True) Then
            _employeeTextChanged = False
            If (MessageBox.Show("Would you like to save the change in employee details?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                ' Save employee details
                SaveEmployeeDetails()
                ' Populate employee tree view from employee database
                _employeeTree.RefreshEmployeeTree()
                ' Find the employee nodeid and highlights the tree node
                _employeeTree.SelectTreeNode(_selEmpNodeInfo1.EmployeeTreeId)
                PopulateCreatedModifiedApprovedByComboBoxes()
            End If
        End If
        ' Check if a createdBy/modifiedBy has been selected
        If (ComboBox1.SelectedIndex < 0) Then
            MessageBox.Show("Please, choose the name in Created By field.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If (ComboBox2.SelectedIndex < 0) Then
            MessageBox.Show("Please, choose the name in Modified By field.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Update database
        _da.Update(_dt)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Disconnect database connection
        If _cn IsNot Nothing Then
            _cn.Close()
            _cn = Nothing
        End If
        Me.Close()
    End Sub
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Disconnect database connection
        If _cn IsNot Nothing Then
            _cn.Close()
            _cn = Nothing
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps a single Created By default: the flag is cleared on every live row, then set on the
    ''' row whose id sits at the chosen index. Choosing index 2 looks up _createdByArrayList(2) and
    ''' flags that EmployeeTreeID.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If (_isFormLoaded = True) Then
            Dim i As Integer
            Dim drow As DataRow
            Dim drows() As DataRow

            ' Set all created by to be false
            For i = 0 To _dt.Rows.Count - 1
                drow = _dt.Rows(i)
                If (drow.RowState <> DataRowState.Deleted) Then
                    drow("CreatedBy") = False
                End If
            Next i
            ' Set selected created by to be true
            drows = _dt.Select("EmployeeTreeID = " & _createdByArrayList.Item(ComboBox1.SelectedIndex))
            If (drows.GetLength(0) > 0) Then
                drows(0)("CreatedBy") = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same single-default rule as ComboBox1, applied to the ModifiedBy column through
    ''' _modifiedByArrayList.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If (_isFormLoaded = True) Then
            Dim i As Integer
            Dim drow As DataRow
            Dim drows() As DataRow

            ' Set all modified by to be false
            For i = 0 To _dt.Rows.Count - 1
                drow = _dt.Rows(i)
                If (drow.RowState <> DataRowState.Deleted) Then
                    drow("ModifiedBy") = False
                End If
            Next i
            ' Set selected modified by to be true
            drows = _dt.Select("EmployeeTreeID = " & _modifiedByArrayList.Item(ComboBox2.SelectedIndex))
            If (drows.GetLength(0) > 0) Then
                drows(0)("ModifiedBy") = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same single-default rule as ComboBox1, applied to the ApprovedBy column through
    ''' _approvedByArrayList.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If (_isFormLoaded = True) Then
            Dim i As Integer
            Dim drow As DataRow
            Dim drows() As DataRow

            ' Set all approved by to be false
            For i = 0 To _dt.Rows.Count - 1
                drow = _dt.Rows(i)
                If (drow.RowState <> DataRowState.Deleted) Then
                    drow("ApprovedBy") = False
                End If
            Next i
            ' Set selected approved by to be true
            drows = _dt.Select("EmployeeTreeID = " & _approvedByArrayList.Item(ComboBox3.SelectedIndex))
            If (drows.GetLength(0) > 0) Then
                drows(0)("ApprovedBy") = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves or drops any pending edit, records the new current node, then sets the menu items,
    ''' buttons and edit boxes for either a group or an employee.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        Try
            ' The node Tag is expected to hold an EmpNodeInfo. Any other Tag makes the cast throw,
            ' and the Catch shows the error.
            _selEmpNodeInfo1 = CType(e.Node.Tag, EmployeeTree.EmpNodeInfo)
            If (_groupTextChanged = True) Then
                _groupTextChanged = False
                If (MessageBox.Show("Would you like to save the change in group name?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    ' Save group details
                    SaveGroupDetails()
                    ' Populate employee tree view from employee database
                    _employeeTree.RefreshEmployeeTree()
                    ' Find the employee nodeid and highlights the tree node
                    _employeeTree.SelectTreeNode(_selEmpNodeInfo1.EmployeeTreeId)
                    PopulateCreatedModifiedApprovedByComboBoxes()
                End If
            End If
            If (_employeeTextChanged = True) Then
                _employeeTextChanged = False
                If (MessageBox.Show("Would you like to save the change in employee details?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    ' Save employee details
                    SaveEmployeeDetails()
                    ' Populate employee tree view from employee database
                    _employeeTree.RefreshEmployeeTree()
                    ' Find the employee nodeid and highlights the tree node
                    _employeeTree.SelectTreeNode(_selEmpNodeInfo1.EmployeeTreeId)
                    PopulateCreatedModifiedApprovedByComboBoxes()
                End If
            End If
            ' Set selected emp node position info
            _employeeTree.CurEmployeeTreeId = _selEmpNodeInfo1.EmployeeTreeId
            ' Enable/disable up and down arrows
            If (e.Node.Parent Is Nothing) Then
                deleteButton.Enabled = False
                upButton.Enabled = False
                downButton.Enabled = False
            Else
                deleteButton.Enabled = True
                upButton.Enabled = True
                downButton.Enabled = True
            End If
            groupTextBox.Text = String.Empty
            firstNameTextBox.Text = String.Empty
            lastNameTextBox.Text = String.Empty
            emailAddressTextBox.Text = String.Empty

            ' NodeType is compared case-sensitively with the enum member name, "Group" or
            ' "Employee". Any other value matches neither branch.
            If (String.Compare(_selEmpNodeInfo1.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Group)) = 0) Then
                addGroupToolStripMenuItem.Enabled = True
                addEmployeeToolStripMenuItem.Enabled = True
                If (e.Node.Parent Is Nothing) Then
                    deleteToolStripMenuItem.Enabled = False
                    moveUpToolStripMenuItem.Enabled = False
                    moveDownToolStripMenuItem.Enabled = False
                    cutToolStripMenuItem.Enabled = False
                Else
                    deleteToolStripMenuItem.Enabled = True
                    moveUpToolStripMenuItem.Enabled = True
                    moveDownToolStripMenuItem.Enabled = True
                    cutToolStripMenuItem.Enabled = True
                End If
                ' A positive CutEmployeeTreeId marks a pending cut, and only a group can receive
                ' the pasted node.
                If _employeeTree.CutEmployeeTreeId > 0 Then
                    pasteAsChildToolStripMenuItem.Enabled = True
                Else
                    pasteAsChildToolStripMenuItem.Enabled = False
                End If
                addGroupButton.Enabled = True
                addEmployeeButton.Enabled = True
                groupGroupBox.Enabled = True
                employeeGroupBox.Enabled = False
                groupTextBox.Text = e.Node.Text
                ' Put the focus on the group name text box and select the text
                groupTextBox.SelectAll()
                groupTextBox.Focus()
                ' Returns early so the employee branch below is not tested for a group node.
                Exit Sub
            ElseIf (String.Compare(_selEmpNodeInfo1.NodeType, [Enum].GetName(GetType(EnumEmpNodeType), EnumEmpNodeType.Employee)) = 0) Then
                ' An employee is a leaf, so adding children and pasting onto it are disabled.
                addGroupToolStripMenuItem.Enabled = False
                addEmployeeToolStripMenuItem.Enabled = False
                deleteToolStripMenuItem.Enabled = True
                moveUpToolStripMenuItem.Enabled = True
                moveDownToolStripMenuItem.Enabled = True
                cutToolStripMenuItem.Enabled = True
                pasteAsChildToolStripMenuItem.Enabled = False
                addGroupButton.Enabled = False
                addEmployeeButton.Enabled = False
                groupGroupBox.Enabled = False
                employeeGroupBox.Enabled = True
                firstNameTextBox.Text = String.Empty
                lastNameTextBox.Text = String.Empty
                emailAddressTextBox.Text = String.Empty

                Dim drows() As DataRow
                ' The stored values fill the text boxes. DBNull columns are skipped, because
                ' assigning DBNull to Text would throw.
                drows = _dt.Select("EmployeeTreeID = " & _selEmpNodeInfo1.EmployeeTreeId)
                If (drows.GetLength(0) > 0) Then
                    If (Not IsDBNull(drows(0)("FirstName"))) Then
                        firstNameTextBox.Text = drows(0)("FirstName")
                    End If
                    If (Not IsDBNull(drows(0)("LastName"))) Then
                        lastNameTextBox.Text = drows(0)("LastName")
                    End If
                    If (Not IsDBNull(drows(0)("Email"))) Then
                        emailAddressTextBox.Text = drows(0)("Email")
                    End If
                End If
                ' Put the focus on the first name text box and select the text
                firstNameTextBox.SelectAll()
                firstNameTextBox.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterSelect", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub addGroupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addGroupButton.Click, addGroupToolStripMenuItem.Click
        Dim empTreeId As Integer
        ' Add new node
        If (_employeeTree.AddNewGroup(empTreeId) = True) Then
            ' Populate employee tree view from employee database
            _employeeTree.RefreshEmployeeTree()
            ' Find the employee nodeid and highlights the tree node
            _employeeTree.SelectTreeNode(empTreeId)
            PopulateCreatedModifiedApprovedByComboBoxes()
        End If
    End Sub
    Private Sub addEmployeeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addEmployeeButton.Click, addEmployeeToolStripMenuItem.Click
        Dim empTreeId As Integer
        ' Add new node
        If (_employeeTree.AddNewEmployee(empTreeId) = True) Then
            ' Populate employee tree view from employee database
            _employeeTree.RefreshEmployeeTree()
            ' Find the employee nodeid and highlights the tree node
            _employeeTree.SelectTreeNode(empTreeId)
            PopulateCreatedModifiedApprovedByComboBoxes()
        End If
    End Sub
    Private Sub deleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deleteButton.Click, deleteToolStripMenuItem.Click
        ' Acts on the current selection, and the root is never deleted, even from the context
        ' menu.
        If (TreeControl1.SelectedNode.Parent Is Nothing) Then
            Exit Sub
        End If
        ' Delete node
        If (_employeeTree.DeleteEmployeeTreeNode(_employeeTree.CurEmployeeTreeId) = True) Then
            ' Pending-edit flags are cleared so no save question is asked about an entry that no
            ' longer exists.
            _groupTextChanged = False
            _employeeTextChanged = False
            ' Populate employee tree view from employee database
            _employeeTree.RefreshEmployeeTree()
            ' Find the employee nodeid and highlights the tree node
            _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
            PopulateCreatedModifiedApprovedByComboBoxes()
        End If
    End Sub
    Private Sub upButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upButton.Click, moveUpToolStripMenuItem.Click
        ' Move up node
        If (_employeeTree.MoveUpTreeNode() = True) Then
            ' Populate employee tree view from employee database
            _employeeTree.RefreshEmployeeTree()
            ' Find the employee nodeid and highlights the tree node
            _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
            PopulateCreatedModifiedApprovedByComboBoxes()
        End If
    End Sub
    Private Sub downButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles downButton.Click, moveDownToolStripMenuItem.Click
        ' Mirror of upButton_Click for the downward move.
        If (_employeeTree.MoveDownTreeNode() = True) Then
            ' Populate employee tree view from employee database
            _employeeTree.RefreshEmployeeTree()
            ' Find the employee nodeid and highlights the tree node
            _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
            PopulateCreatedModifiedApprovedByComboBoxes()
        End If
    End Sub
    Private Sub groupTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles groupTextBox.KeyDown
        ' Enter saves at once. Every other key, navigation keys included, marks the group name as
        ' changed.
        If (e.KeyCode = Keys.Enter) Then
            saveGroupButton.PerformClick()
        Else
            _groupTextChanged = True
        End If
    End Sub
    Private Sub firstNameTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles firstNameTextBox.KeyDown, lastNameTextBox.KeyDown, emailAddressTextBox.KeyDown
        ' Enter saves at once. A bare Control key press is not counted as an edit, and other keys
        ' mark the employee details as changed.
        If (e.KeyCode = Keys.Enter) Then
            saveEmployeeButton.PerformClick()
        ElseIf (Not e.KeyCode = Keys.ControlKey) And (Not e.KeyCode = Keys.Menu) Then
            _employeeTextChanged = True
        End If
    End Sub
    Private Sub saveGroupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveGroupButton.Click
        Try
            ' The flag is cleared first. On a rejected save, SaveGroupDetails has already put the
            ' node's text back, so there is nothing left to ask about.
            _groupTextChanged = False
            If SaveGroupDetails() = True Then
                ' Populate employee tree view from employee database
                _employeeTree.RefreshEmployeeTree()
                ' Find the employee nodeid and highlights the tree node
                _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
                PopulateCreatedModifiedApprovedByComboBoxes()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in saveGroupButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the trimmed text, so "  Sales  " is stored as "Sales". An empty name or one that
    ''' SameGroupNameExists reports as taken restores the selected node's text and returns False
    ''' without saving.
    ''' </summary>
    Private Function SaveGroupDetails() As Boolean
        ' Check if the group name already exists
        If String.IsNullOrEmpty(groupTextBox.Text.Trim) = True Then
            groupTextBox.Text = TreeControl1.SelectedNode.Text
            MessageBox.Show("Please, type group name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf _employeeTree.SameGroupNameExists(groupTextBox.Text.Trim) = True Then
            groupTextBox.Text = TreeControl1.SelectedNode.Text
            MessageBox.Show("The same group name already exists.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        Else
            Return _employeeTree.UpdateGroupNodeDetails(groupTextBox.Text.Trim)
        End If
    End Function
    Private Sub saveEmployeeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveEmployeeButton.Click
        Try
            ' As with groups, a rejected save restores the stored value of the failing field, so
            ' the flag can safely stay cleared.
            _employeeTextChanged = False
            If SaveEmployeeDetails() = True Then
                ' Populate employee tree view from employee database
                _employeeTree.RefreshEmployeeTree()
                ' Find the employee nodeid and highlights the tree node
                _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
                PopulateCreatedModifiedApprovedByComboBoxes()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in saveEmployeeButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Checks first name, last name, the e-mail when required, then a duplicate e-mail, stopping at
    ''' the first failure. Only the failing field is reset from the stored row. drows(0) assumes the
    ''' current id has a row in _dt.
    ''' </summary>
    Private Function SaveEmployeeDetails() As Boolean
        Dim drows() As DataRow
        drows = _dt.Select("EmployeeTreeID = " & _employeeTree.CurEmployeeTreeId)
        ' Check if the first name has been entered
        If (String.IsNullOrEmpty(firstNameTextBox.Text.Trim) = True) Then
            If Not IsDBNull(drows(0)("FirstName")) Then
                firstNameTextBox.Text = drows(0)("FirstName")
            Else
                firstNameTextBox.Text = String.Empty
            End If
            MessageBox.Show("Please, type first name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf (String.IsNullOrEmpty(lastNameTextBox.Text.Trim) = True) Then
            If Not IsDBNull(drows(0)("LastName")) Then
                lastNameTextBox.Text = drows(0)("LastName")
            Else
                lastNameTextBox.Text = String.Empty
            End If
            MessageBox.Show("Please, type last name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf (_isEmailRequired = True) And (String.IsNullOrEmpty(emailAddressTextBox.Text.Trim) = True) Then
            If Not IsDBNull(drows(0)("Email")) Then
                emailAddressTextBox.Text = drows(0)("Email")
            Else
                emailAddressTextBox.Text = String.Empty
            End If
            MessageBox.Show("Please, type email address.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf (String.IsNullOrEmpty(emailAddressTextBox.Text.Trim) = False) AndAlso (_employeeTree.SameEmailAddressExists(emailAddressTextBox.Text.Trim) = True) Then
            If Not IsDBNull(drows(0)("Email")) Then
                emailAddressTextBox.Text = drows(0)("Email")
            Else
                emailAddressTextBox.Text = String.Empty
            End If
            MessageBox.Show("The same email address already exists.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        Else
            Return _employeeTree.UpdateEmployeeNodeDetails(firstNameTextBox.Text.Trim, lastNameTextBox.Text.Trim, emailAddressTextBox.Text.Trim)
        End If
    End Function
    Private Sub cutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutToolStripMenuItem.Click
        ' Cut the selected tree node
        _employeeTree.CutTreeNode()
    End Sub
    Private Sub pasteAsChildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteAsChildToolStripMenuItem.Click
        ' Paste the cut tree node
        _employeeTree.PasteTreeNode()
        ' Populate employee tree view from employee database
        _employeeTree.RefreshEmployeeTree()
        ' Find the employee nodeid and highlights the tree node
        _employeeTree.SelectTreeNode(_employeeTree.CurEmployeeTreeId)
        PopulateCreatedModifiedApprovedByComboBoxes()
    End Sub
    ''' <summary>
    ''' The dialog opens with the current required flags. On OK, all three flags are written as
    ''' literal True or False, and the labels are reloaded from the table rather than from the
    ''' dialog.
    ''' </summary>
    Private Sub settingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles settingsButton.Click
        Dim fName As String
        Dim lName As String
        Dim email As String
        Dim dlg As New EditEmployeeDetailsSettingsForm
        Dim cmdStr As String

        dlg.CheckBox1.Checked = _isFNameRequired
        dlg.CheckBox2.Checked = _isLNameRequired
        dlg.CheckBox3.Checked = _isEmailRequired
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            fName = "False" : lName = "False" : email = "False"
            If dlg.CheckBox1.Checked Then
                fName = "True"
            End If
            If dlg.CheckBox2.Checked Then
                lName = "True"
            End If
            If dlg.CheckBox3.Checked Then
                email = "True"
            End If
            ' For example, ticking only e-mail produces "SET FName = False, LName = False, Email =
            ' True".
            cmdStr = "UPDATE EmployeeDetailsSetting SET FName = " & fName & ", LName = " & lName & ", Email = " & email & ""
            GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(cmdStr)
            UpdateEmployeeDetailsLabels()
        End If
        dlg.Dispose()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes the tick run once per Load.
        Timer1.Enabled = False
        _employeeTree.SelectTreeNode(0)
    End Sub

    Private Sub emailAddressTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emailAddressTextBox.TextChanged

    End Sub
End Class
