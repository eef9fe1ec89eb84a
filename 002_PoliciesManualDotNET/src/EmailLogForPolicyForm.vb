''' <summary>
''' Shows the compliance record of one policy, loading it through a one-shot timer after the form
''' appears. The tick fills the grid with every employee under the root employee group, using the
''' notified and confirmed status held in the main form's policy collection. It then reads the
''' policy's name and version and the logs sent for it from the database, newest first. Selecting a
''' log fills the second list with that log's employees and, for manual entries, adds a tab with
''' where, when and notes. The policy id comes through the constructor, and MainForm must be set
''' before loading, since every query and the status lookup go through it.
''' </summary>
Public Class EmailLogForPolicyForm

    ''' <summary>
    ''' Set only through the MainForm property. Every database query and the policy status
    ''' collection are reached through it.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Identifies the policy in every query and in the status collection lookup. It is fixed by the
    ''' constructor.
    ''' </summary>
    Private _policyTreeId As Integer
    ''' <summary>
    ''' Assigned by PopulateDataGridView1 and read again by ListView1_SelectedIndexChanged to mark
    ''' deleted employees, so the grid must be filled before any log is selected.
    ''' </summary>
    Private _employeeTreeDataTable As DataTable

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            ' Nothing here checks the value. If it is never set, each populate step fails inside
            ' its Try and only shows a message box.
            _mainForm = value
        End Set
    End Property

    Private Sub EmailLogForPolicyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "View Logs Projected by Policy"
            ' The split panels themselves are white, so this colour shows only in the 2-pixel
            ' splitter gaps between them.
            SplitContainer1.BackColor = Color.FromArgb(191, 219, 255)
            SplitContainer2.BackColor = Color.FromArgb(191, 219, 255)
            SplitContainer3.BackColor = Color.FromArgb(191, 219, 255)
            ' The designer placeholders are blanked until the timer tick fills in the policy name
            ' and version.
            Label2.Text = String.Empty
            Label4.Text = String.Empty
            Label6.Text = "Compliance log for"
            ' Columns are created before any items are added, because PopulateListView1 and the
            ' selection handler add sub-items by position.
            InitListView1()
            InitListView2()
            Label7.Text = "Employees in the compliance log"
            ' Data is not loaded here. The timer tick does the loading, once the form has finished
            ' its Load event.
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EmailLogForPolicyForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Me.Close()
    End Sub

    Private Sub PopulateDataGridView1()
        Try
            ' Create a list of all employees in this employee tree branch
            Dim rootEmployeeGroupList As New ArrayList
            _employeeTreeDataTable = EmployeeTree.GetEmployeeTreeDataTable
            ' The root of the employee tree is the row whose parent node id is 0. Only the first
            ' such row is used, and if there is none the grid stays empty.
            Dim rows() As DataRow = _employeeTreeDataTable.Select("PNodeID = 0")
            If rows.GetLength(0) = 0 Then Exit Sub
            rootEmployeeGroupList.Add(rows(0).Item("EmployeeTreeID"))
            Dim employeeList As ArrayList = EmployeeTree.GetAllEmployeesUnderGroupIds(rootEmployeeGroupList, True)

            ' Rows are added only when the policy id is a key of PolicyTreeCol. For an unknown
            ' policy the grid is left empty, not even listing names.
            DataGridView1.Rows.Clear()
            ' Look up the status collection of this policy
            If _mainForm.PolicyTree.PolicyTreeCol.Contains(_policyTreeId.ToString) Then
                ' The inner collection is keyed by employee id as a string, and each item holds
                ' that employee's PolicyStatus2 for this policy.
                Dim modListCollection As Collection = _mainForm.PolicyTree.PolicyTreeCol.Item(_policyTreeId.ToString)
                For n As Integer = 0 To employeeList.Count - 1
                    Dim employeeId As Integer = CInt(employeeList(n))
                    rows = _employeeTreeDataTable.Select("EmployeeTreeID = " & employeeId.ToString)
                    ' An id with no matching row in the employee table is skipped silently.
                    If rows.GetLength(0) > 0 Then
                        Dim employeeRow As DataRow = rows(0)

                        ' Add the employee to the grid
                        Dim r As Integer = DataGridView1.Rows.Add
                        ' Shown as last name, comma, first name, for example "Smith, Ann".
                        DataGridView1.Rows(r).Cells(0).Value = employeeRow.Item("LastName").ToString & ", " & employeeRow.Item("FirstName").ToString

                        ' If the employee is deleted then strike their name through
                        If CBool(employeeRow.Item("Deleted")) Then
                            Dim cellStyle As New DataGridViewCellStyle()
                            ' The strikeout font is built from the grid's default font, so only
                            ' the style changes and size and family stay the same.
                            Dim strikeoutFont As Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Strikeout)
                            cellStyle.Font = strikeoutFont

                            DataGridView1.Rows(r).Cells(0).Style = cellStyle
                        End If

                        ' Add Status columns to the grid
                        If modListCollection.Contains(employeeId.ToString) Then
                            Dim modList As PolicyTree.PolicyStatus2 = CType(modListCollection.Item(employeeId.ToString), PolicyTree.PolicyStatus2)
                            ' The Confirmed column is filled only for notified employees.
                            ' Confirmation 2 shows a green "Agreed", 1 shows "Disagreed" with no
                            ' colour, and any other value leaves the cell blank.
                            If modList.Sent Then
                                DataGridView1.Rows(r).Cells(1).Style.BackColor = Color.Green
                                DataGridView1.Rows(r).Cells(1).Value = "Notified"
                                If modList.Confirmation = 2 Then
                                    DataGridView1.Rows(r).Cells(2).Style.BackColor = Color.Green
                                    DataGridView1.Rows(r).Cells(2).Value = "Agreed"
                                ElseIf modList.Confirmation = 1 Then
                                    DataGridView1.Rows(r).Cells(2).Value = "Disagreed"
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Clears the highlight that the grid gives its first row by default. CellClick does
            ' the same after every click, so the grid is for display only.
            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub PopulateListView1()
        Try
            Dim dt As DataTable
            ' Reads the policy's own row to get its name, version and Deleted flag for the header
            ' labels.
            Dim sql As String = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & _policyTreeId
            dt = _mainForm.PMFile.Database.ExecuteReader(sql)
            Dim mv As New PolicyVersion

            mv.UpdateVersionFields(dt.Rows(0))
            If dt.Rows.Count > 0 Then
                ' A deleted policy still shows its name and version, drawn with strikeout.
                Label2.Text = CStr(dt.Rows(0).Item("PolicyName"))
                If CBool(dt.Rows(0).Item("Deleted")) Then
                    Label2.Font = New Font(Label2.Font, FontStyle.Strikeout)
                End If

                Label4.Text = mv.PolicyMajor.ToString & "." & _
                              mv.PolicyMinor.ToString & "." & _
                              mv.PolicyBuild.ToString & "." & _
                              mv.PolicyRevision.ToString
                If CBool(dt.Rows(0).Item("Deleted")) Then
                    Label4.Font = New Font(Label4.Font, FontStyle.Strikeout)
                End If

                Label6.Text = "Compliance log for [" & dt.Rows(0).Item("PolicyName").ToString & "]"
            End If

            'Then show all the SentEmail entries for the current or selected PolicyTree
            sql = "SELECT "
            ' Selects every log linked to this policy through SentEmailPolicyTree. Descending
            ' SentEmailID puts the newest log first, so it is the one selected below.
            sql = sql & "SentEmail.SentEmailID AS SentEmailID, "
            sql = sql & "SentEmail.UniqueID AS UniqueID, "
            sql = sql & "SentEmail.DraftedDate AS DraftedDate, "
            sql = sql & "SentEmail.EmailedDate AS EmailedDate, "
            sql = sql & "SentEmail.aWhen AS aWhen "
            sql = sql & "FROM SentEmail "
            sql = sql & "INNER JOIN SentEmailPolicyTree ON SentEmail.SentEmailID = SentEmailPolicyTree.SentEmailID "
            sql = sql & "WHERE SentEmailPolicyTree.PolicyTreeID = " & _policyTreeId & " "
            sql = sql & "ORDER BY SentEmail.SentEmailID DESC"

            dt = _mainForm.PMFile.Database.ExecuteReader(sql)
            If dt.Rows.Count > 0 Then
                ListView1.Items.Clear()
                For n As Integer = 0 To dt.Rows.Count - 1
                    Dim row As DataRow = dt.Rows(n)
                    Dim dateDT As Date
                    If IsDBNull(row.Item("EmailedDate")) Then
                        ' A null EmailedDate becomes the Date default value. The check below then
                        ' leaves that log out of the list.
                        dateDT = Nothing
                    Else
                        dateDT = CDate(row.Item("EmailedDate"))
                    End If
                    If dateDT <> Nothing Then
                        ' Sub-items follow InitListView1's column order: the item text is Date,
                        ' then Time, Unique ID and Method.
                        Dim item As ListViewItem = ListView1.Items.Add(dateDT.ToShortDateString)
                        item.SubItems.Add(dateDT.ToShortTimeString)
                        item.SubItems.Add(row.Item("UniqueID"))
                        ' A log with an aWhen value was entered by hand. The selection handler
                        ' relies on the same test when it decides whether to add the Detail 2 tab.
                        If IsDBNull(row.Item("aWhen")) Then
                            item.SubItems.Add("Via email")
                        Else
                            item.SubItems.Add("Manually")
                        End If

                        ' The SentEmailID kept in Tag is the key that
                        ' ListView1_SelectedIndexChanged uses in both of its queries.
                        item.Tag = row.Item("SentEmailID")
                    End If
                Next
                If ListView1.Items.Count > 0 Then
                    ' Selecting the newest log raises SelectedIndexChanged, which fills ListView2
                    ' and the detail tab without any user action.
                    ListView1.Items.Item(0).Selected = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateListView1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    'listview1 = sent emails list
    Private Sub InitListView1()
        'set info field values
        ListView1.View = View.Details
        ' Non-clickable headers and single full-row selection. With HideSelection off, the chosen
        ' log stays highlighted while focus is elsewhere.
        ListView1.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView1.MultiSelect = False
        ListView1.FullRowSelect = True
        ListView1.HideSelection = False

        ' col0 is an empty placeholder that is added first and removed at the end. This leaves
        ' Date, Time, Unique ID and Method at indexes 0 to 3, the positions the item text and
        ' SubItems(1) in the selection handler depend on.
        Dim col0 As New ColumnHeader
        Dim col1 As New ColumnHeader
        Dim col2 As New ColumnHeader
        Dim col3 As New ColumnHeader
        Dim col4 As New ColumnHeader

        col1.Text = "Date"
        col1.TextAlign = HorizontalAlignment.Center
        col1.Width = 100
        col2.Text = "Time"
        col2.TextAlign = HorizontalAlignment.Center
        col2.Width = 100
        col3.Text = "Unique ID"
        col3.TextAlign = HorizontalAlignment.Center
        col3.Width = 100
        col4.Text = "Method"
        col4.TextAlign = HorizontalAlignment.Center
        col4.Width = 100

        ListView1.Columns.Add(col0)
        ListView1.Columns.Add(col1)
        ListView1.Columns.Add(col2)
        ListView1.Columns.Add(col3)
        ListView1.Columns.Add(col4)
        ListView1.Columns.RemoveAt(0)

    End Sub


    'listview2 = employee log for that sent email
    Private Sub InitListView2()
        'set info field values
        ListView2.View = View.Details
        ' Same setup as ListView1, but with left-aligned name and address columns.
        ListView2.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView2.MultiSelect = False
        ListView2.FullRowSelect = True
        ListView2.HideSelection = False

        ' col0 is again a throwaway placeholder, removed after the four real headers are added.
        Dim col0 As New ColumnHeader
        Dim col1 As New ColumnHeader
        Dim col2 As New ColumnHeader
        Dim col3 As New ColumnHeader
        Dim col4 As New ColumnHeader

        col1.Text = "Employee Notified"
        col1.TextAlign = HorizontalAlignment.Left
        col1.Width = 115
        col2.Text = "Emailed Address"
        col2.TextAlign = HorizontalAlignment.Left
        col2.Width = 140
        col3.Text = "Policy Version Notified"
        col3.TextAlign = HorizontalAlignment.Center
        col3.Width = 120
        col4.Text = "Confirmation"
        col4.TextAlign = HorizontalAlignment.Center
        col4.Width = 80

        ListView2.Columns.Add(col0)
        ListView2.Columns.Add(col1)
        ListView2.Columns.Add(col2)
        ListView2.Columns.Add(col3)
        ListView2.Columns.Add(col4)
        ListView2.Columns.RemoveAt(0)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled before doing any work, so the load runs only once even if it takes longer than
        ' the interval.
        Timer1.Enabled = False

        ' Must run first, because it assigns _employeeTreeDataTable. PopulateListView1 selects a
        ' log, which runs the selection handler, and that handler reads this table.
        PopulateDataGridView1()
        PopulateListView1()
    End Sub

    Public Sub New(ByVal policyTreeId As Integer)

        InitializeComponent()

        ' Only stores the id. No data is read until the timer fires after Load.
        _policyTreeId = policyTreeId

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            ' The event also fires while the selection is briefly empty between two selections.
            ' That pass does nothing.
            If ListView1.SelectedItems.Count > 0 Then
                ' SubItems(1) is the Time column and Text is the Date column, so the label reads
                ' "at <time> on <date>".
                Label7.Text = "Employees in the compliance log at " & ListView1.SelectedItems(0).SubItems(1).Text & " on " & ListView1.SelectedItems(0).Text

                Dim sql As String
                Dim rows As DataRow()
                Dim dt As DataTable
                Dim item As ListViewItem

                ' Employees in the selected compliance log.
                sql = "SELECT * "
                ' The first join is bracketed, so the rows come from SentEmailEmployeeTree joined
                ' to EmployeeTreePolicyTree, then to SentEmailPolicyTree, filtered to the selected
                ' log and this policy.
                sql = sql & "FROM (SentEmailEmployeeTree "
                sql = sql & "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID) "
                sql = sql & "INNER JOIN SentEmailPolicyTree ON EmployeeTreePolicyTree.SentEmailPolicyTreeID = SentEmailPolicyTree.SentEmailPolicyTreeID "
                sql = sql & "WHERE SentEmailEmployeeTree.SentEmailID = " & ListView1.SelectedItems(0).Tag & " AND "
                sql = sql & "SentEmailPolicyTree.PolicyTreeID = " & _policyTreeId
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                ListView2.Items.Clear()

                For n As Integer = 0 To dt.Rows.Count - 1
                    Dim row As DataRow = dt.Rows(n)
                    Dim nameExtra As String = String.Empty


                    ' The Deleted flag comes from the employee table cached by
                    ' PopulateDataGridView1. An employee missing from that table gets no suffix.
                    rows = _employeeTreeDataTable.Select("EmployeeTreeID = " & row.Item("EmployeeTreeID"))
                    If rows.GetLength(0) > 0 Then
                        If CBool(rows(0).Item("Deleted")) Then
                            nameExtra = "(Deleted)"
                        End If
                    End If

                    If String.IsNullOrEmpty(nameExtra) Then
                        item = ListView2.Items.Add(row.Item("EmailedName"))
                    Else
                        ' For example "Ann Smith (Deleted)". The name is the one stored when the
                        ' log was made, not the current employee name.
                        item = ListView2.Items.Add(row.Item("EmailedName") & " " & nameExtra)
                    End If
                    item.SubItems.Add(row.Item("EmailedAddress"))
                    ' Built from the version stored with the log, so it can differ from the
                    ' current version shown in Label4.
                    Dim policyRevisionNotified As String = row.Item("EmailedPolicyMajor").ToString & "." & _
                        row.Item("EmailedPolicyMinor").ToString & "." & _
                        row.Item("EmailedPolicyBuild").ToString & "." & _
                        row.Item("EmailedPolicyRevision").ToString
                    item.SubItems.Add(policyRevisionNotified)

                    If IsDBNull(row.Item("Confirmation")) Then
                        item.SubItems.Add("")
                    Else
                        ' A null or 0 gives an empty cell, 1 "Disagreed" and 2 "Agreed". Any other
                        ' value adds no sub-item, so that row's Confirmation column is blank.
                        Select Case row.Item("Confirmation")
                            Case 0
                                item.SubItems.Add("")
                            Case 1
                                item.SubItems.Add("Disagreed")
                            Case 2
                                item.SubItems.Add("Agreed")
                        End Select
                    End If
                Next

                ' Where, when and notes of the selected compliance log entry.
                ' Remove any previous tab page 2.
                If TabControl2.TabPages.Count > 1 Then
                    ' Index 0 is always the designer's Detail 1 tab. Removing index 1 keeps at
                    ' most one Detail 2 tab, and it always belongs to the current selection.
                    Dim oldPage As Crownwood.DotNetMagic.Controls.TabPage = TabControl2.TabPages(1)
                    TabControl2.TabPages.RemoveAt(1)
                    oldPage.Dispose()
                End If

                ' Add a second tab to TabControl2.
                sql = "SELECT * FROM SentEmail WHERE SentEmailID = " & ListView1.SelectedItems(0).Tag
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)
                If dt.Rows.Count > 0 Then
                    ' Only create a second tab if the log entry was made manually.
                    If Not IsDBNull(dt.Rows(0).Item("aWhen")) Then
                        Dim page As New Crownwood.DotNetMagic.Controls.TabPage
                        page.Title = "Detail 2"
                        page.BackColor = Color.White
                        Dim detailControl As New ComplianceDetail2
                        detailControl.Dock = DockStyle.Fill
                        detailControl.BackColor = Color.White
                        ' The notes box is set to read-only, so notes are shown here but never
                        ' edited.
                        detailControl.RichTextBox1.ReadOnly = True

                        page.Controls.Add(detailControl)

                        'fill with data from database
                        If Not IsDBNull(dt.Rows(0).Item("aWhere")) Then
                            If Not String.IsNullOrEmpty(dt.Rows(0).Item("aWhere").ToString) Then
                                detailControl.whereLabel.Text = dt.Rows(0).Item("aWhere").ToString
                            Else
                                detailControl.whereLabel.Text = "Not Set"
                            End If
                        Else
                            detailControl.whereLabel.Text = "Not Set"
                        End If

                        ' aWhen was checked for null above, so here it is converted to text
                        ' directly.
                        detailControl.whenLabel.Text = dt.Rows(0).Item("aWhen").ToString

                        ' Notes follow the same rule as aWhere: null or empty shows "Not Set".
                        If Not IsDBNull(dt.Rows(0).Item("Notes")) Then
                            If Not String.IsNullOrEmpty(dt.Rows(0).Item("Notes").ToString) Then
                                detailControl.RichTextBox1.Text = dt.Rows(0).Item("Notes").ToString
                            Else
                                detailControl.RichTextBox1.Text = "Not Set"
                            End If
                        Else
                            detailControl.RichTextBox1.Text = "Not Set"
                        End If

                        ' The tab is added only after its control is filled, so it never appears
                        ' half-populated.
                        TabControl2.TabPages.Add(page)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ListView1_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Removes the highlight on every click, keeping the status grid from ever showing a
        ' selected row.
        DataGridView1.ClearSelection()
    End Sub

End Class
