''' <summary>
''' Form class for choosing employee from a ListView.
''' </summary>
Public Class ChooseEmployeeForm

    Public Enum FieldType As Integer
        CreatedBy
        ModifiedBy
        ApprovedBy
    End Enum

    Private _mainForm As MainForm
    ''' <summary>
    ''' Rows from the employee query, ordered by first name. RefreshListView2 rebuilds ListView2
    ''' from these rows, and they are reloaded after employees are edited.
    ''' </summary>
    Private _dt As DataTable
    ''' <summary>
    ''' Comma-separated names from the caller. This must be set before the form loads, because the
    ''' Load handler trims and splits it without a null check.
    ''' </summary>
    Private _curEmployeesInTxBox As String
    Private _textFieldType As FieldType

    ''' <summary>
    ''' Setting the type also sets Label1. A value outside the three members leaves the designer
    ''' text "Approved By:".
    ''' </summary>
    WriteOnly Property TextFieldType() As FieldType
        Set(ByVal value As FieldType)
            _textFieldType = value
            If _textFieldType = FieldType.CreatedBy Then
                Label1.Text = "Created By:"
            ElseIf _textFieldType = FieldType.ModifiedBy Then
                Label1.Text = "Modified By:"
            ElseIf _textFieldType = FieldType.ApprovedBy Then
                Label1.Text = "Approved By:"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used only by the Edit Employees button, which passes it to EditEmployeesForm and syncs
    ''' against its PMFile.Database.
    ''' </summary>
    WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    WriteOnly Property CurEmployeesInTxBox() As String
        Set(ByVal value As String)
            _curEmployeesInTxBox = value
        End Set
    End Property

    ''' <summary>
    ''' Method called on form load. Sets form properties and populates listView1 and listView2.
    ''' </summary>
    Private Sub ChooseEmployeeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Employee List"

        'listView1 will contain all employees currently listed in the 'done for' or 'approved by' textbox in the main form
        ListView1.FullRowSelect = True
        ListView1.MultiSelect = False
        ListView1.View = View.Details
        ListView1.HeaderStyle = ColumnHeaderStyle.None
        ' The / operator yields a Double, so the 160-pixel base scales with DPI before being
        ' rounded to Integer; for example, 120 DPI gives 160 * 1.25 = 200.
        Dim width As Integer = 160 * (Module1.GCurDpi / 96)
        ListView1.Columns.Add("Full Name", width, HorizontalAlignment.Left)

        ' ListView1 must be filled before RefreshListView2 runs, because the highlighting in
        ' ListView2 checks ListView1. For example, " Ann Lee, Bob Ray" splits into "Ann Lee" and "
        ' Bob Ray", and each is trimmed when added.
        PopulateListView1(_curEmployeesInTxBox.Trim.Split(","))

        'ListView2 will contain all employees in the Employee List.  However, if an employee is already in
        'ListView1, he/she cannot be added to ListView1 again (must be removed first)
        ListView2.FullRowSelect = True
        ListView2.MultiSelect = False
        ListView2.View = View.Details
        ListView2.HeaderStyle = ColumnHeaderStyle.None
        ListView2.Columns.Add("Full Name", width, HorizontalAlignment.Left)
        Dim sql As String = "SELECT * FROM EmployeeTree WHERE NodeType = 'Employee' ORDER BY FirstName ASC"

        _dt = Module1.BradanorCommData.EmpListDb.ExecuteReader(sql)
        RefreshListView2()
    End Sub

    ''' <summary>
    ''' Method used to manually populate listView1.
    ''' </summary>
    Private Sub PopulateListView1(ByVal employeeArr As String())
        ListView1.Items.Clear()
        ' Splitting an empty string gives a single empty element, so an empty text box leaves
        ' ListView1 empty instead of adding a blank item.
        If employeeArr.Length = 1 AndAlso String.IsNullOrEmpty(employeeArr.GetValue(0).ToString().Trim) Then
            Return
        End If
        For i As Integer = 0 To employeeArr.Length - 1
            Dim listItem As ListViewItem = ListView1.Items.Add(employeeArr.GetValue(i).ToString().Trim)
        Next
    End Sub

    ''' <summary>
    ''' Method used to populate listView2 with employees from the employee list.
    ''' </summary>
    Private Sub RefreshListView2()
        ListView2.Items.Clear()

        For i As Integer = 0 To _dt.Rows.Count - 1
            Dim row As DataRow = _dt.Rows(i)
            ' The display name is FirstName, a space, then LastName. DoesExistInCurrentList
            ' compares this same form against the ListView1 text.
            Dim listItem As ListViewItem = ListView2.Items.Add(row.Item("FirstName").ToString & " " & row.Item("LastName").ToString)

            ' Employees already chosen are shown in italics on a yellow background.
            ' ListView2_SelectedIndexChanged reads the italic style to decide whether Add is
            ' allowed.
            If DoesExistInCurrentList(row.Item("FirstName").ToString & " " & row.Item("LastName").ToString) = True Then
                Dim itemFont As Font = listItem.Font
                listItem.Font = New System.Drawing.Font(itemFont, System.Drawing.FontStyle.Italic)
                listItem.BackColor = System.Drawing.Color.LightGoldenrodYellow
            End If
        Next

        ' Every rebuild recreates the items and drops the selection, so Add stays off until the
        ' user selects a new item.
        addButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Method used to detect if an employee is already in the listView1.
    ''' </summary>
    Private Function DoesExistInCurrentList(ByVal employeeFullName As String) As Boolean
        Dim result As Boolean = False
        For i As Integer = 0 To ListView1.Items.Count - 1
            ' Both sides are upper-cased, so "ann lee" matches "Ann Lee". The first match ends the
            ' loop.
            If employeeFullName.ToUpper = ListView1.Items(i).Text.ToUpper Then
                result = True
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Method used to handle the click event for the ok button.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Method used to handle the click event for the cancel button.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Method used to handle the click event for the add button.  Adds employee from listView2 to listView1.
    ''' </summary>
    Private Sub addButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addButton.Click
        ' For CreatedBy and ModifiedBy the list is cleared first, so the new name replaces the old
        ' one and only one name is kept. ApprovedBy accumulates names.
        If ListView2.SelectedItems.Count > 0 Then
            If _textFieldType = FieldType.CreatedBy Or _textFieldType = FieldType.ModifiedBy Then
                ListView1.Items.Clear()
            End If
            ' Only the first selected item is used; MultiSelect is off, so there is at most one.
            ListView1.Items.Add(ListView2.SelectedItems(0).Text)
        End If
        ' Rebuilding marks the newly added name as chosen and disables Add until the next
        ' selection.
        RefreshListView2()
    End Sub

    ''' <summary>
    ''' Method used to handle the selected index changed event for listView2.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        ' With no selection the button keeps its current state. An italic item is already chosen,
        ' so Add stays disabled for it.
        If ListView2.SelectedItems.Count > 0 Then
            If ListView2.SelectedItems(0).Font.Style <> Drawing.FontStyle.Italic Then
                addButton.Enabled = True
            Else
                addButton.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Method used to handle the click event for the remove button.  Removes employee from listView1.
    ''' </summary>
    Private Sub removeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles removeButton.Click
        ' After removal, the rebuild clears the italic marking, so that employee can be added
        ' again.
        If ListView1.SelectedItems.Count > 0 Then
            ListView1.SelectedItems(0).Remove()
        End If
        RefreshListView2()
    End Sub

    ''' <summary>
    ''' Method used to handle the click event for the editEmployeesButton.  Brings up the edit employee form.
    ''' </summary>
    Private Sub editEmployeesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editEmployeesButton.Click
        Dim form As New EditEmployeesForm
        form.MainForm = _mainForm
        Dim result As System.Windows.Forms.DialogResult = form.ShowDialog()
        form.Dispose()

        If result = Windows.Forms.DialogResult.OK Then
            ' Only an OK result triggers the sync and reload. ListView1 keeps its text as is, so
            ' after the reload the highlighting follows whichever names still match the new rows
            ' exactly, ignoring case.
            EmployeeTree.SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree(_mainForm.PMFile.Database)
            Dim sql As String = "SELECT * FROM EmployeeTree WHERE NodeType = 'Employee' ORDER BY FirstName ASC"
            ' This uses the same query as the Load handler, so the ordering and filter of
            ' ListView2 stay consistent.
            _dt = Module1.BradanorCommData.EmpListDb.ExecuteReader(sql)
            RefreshListView2()
        End If
    End Sub

End Class
