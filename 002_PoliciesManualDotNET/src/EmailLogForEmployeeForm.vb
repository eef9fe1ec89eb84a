''' <summary>
''' Dialog that shows one employee's compliance log. It builds its layout on Load, then waits one
''' timer tick to query the data. It is opened for a fixed employee and needs MainForm set before
''' that tick, because every query goes through _mainForm.
''' </summary>
Public Class EmailLogForEmployeeForm

    ''' <summary>
    ''' Set only through the write-only MainForm property. If it is still Nothing when the timer
    ''' fires, each Populate method throws, catches the error and shows it in a message box.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Fixed by the constructor and joined as text into every WHERE clause, so the whole dialog
    ''' describes this one employee.
    ''' </summary>
    Private _employeeTreeId As Integer

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal employeeTreeId As Integer)
        InitializeComponent()
        _employeeTreeId = employeeTreeId
    End Sub

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property


    Private Sub EmailLogForEmployeeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Overrides the designer caption, which is only the form's class name.
            Text = "View Logs Projected by Employee"

            ' The panels inside are white, so this colour only shows through the 2-pixel splitter
            ' gaps, drawing them as tinted divider lines.
            SplitContainer1.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)
            SplitContainer2.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)
            SplitContainer3.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)

            ' Clears the designer placeholders "Label2" and "Label4". They stay empty if
            ' PopulateListView1 finds no employee row.
            Label2.Text = String.Empty
            Label4.Text = String.Empty

            ' Interim heading. PopulateListView1 replaces it with the bracketed name once the
            ' employee row is read.
            Label6.Text = "Compliance log for"
            InitListView1()

            InitListView2()
            Label7.Text = "Policies in the compliance log"
            ' Data loading is deferred to the first Tick, so the form paints before any queries
            ' run. The designer sets no Interval, so the Timer default applies.
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EmailLogForEmployeeForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Close()
    End Sub

    ''' <summary>
    ''' Fills the read-only policy grid. It reads the whole PolicyTree in NodeOrder and passes it,
    ''' with this employee's id, to MainForm's PolicyTree.AddChildNodesForEmployee, which fills the
    ''' rows.
    ''' </summary>
    Private Sub PopulateDataGridView1()
        Try
            DataGridView1.Rows.Clear()

            Dim sql As String
            sql = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"
            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
            _mainForm.PolicyTree.AddChildNodesForEmployee(DataGridView1, dt, 0, _employeeTreeId)

            ' The grid is display-only, so no row is left highlighted after filling.
            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView1", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header labels from the employee database, then fills ListView1 with every sent
    ''' record linked to the employee. The employee row comes from BradanorCommData.EmpListDb, while the
    ''' send records come from the policy file's own database.
    ''' </summary>
    Private Sub PopulateListView1()
        Try

            Dim sql As String

            sql = "SELECT * FROM EmployeeTree WHERE EmployeeTreeID = " & _employeeTreeId

            Dim dt As DataTable = BradanorCommData.EmpListDb.ExecuteReader(sql)
            If dt.Rows.Count > 0 Then
                Label2.Text = dt.Rows(0)("LastName") & ", " & dt.Rows(0)("FirstName")
                ' A deleted employee is still shown, struck through in both the name and the email
                ' label.
                If CBool(dt.Rows(0)("Deleted")) = True Then
                    Label2.Font = New System.Drawing.Font(Label2.Font, Drawing.FontStyle.Strikeout)
                End If
                If Not IsDBNull(dt.Rows(0)("Email")) Then
                    Label4.Text = dt.Rows(0)("Email").ToString
                Else
                    Label4.Text = String.Empty
                End If
                If CBool(dt.Rows(0)("Deleted")) = True Then
                    Label4.Font = New System.Drawing.Font(Label4.Font, Drawing.FontStyle.Strikeout)
                End If
                Label6.Text = "Compliance log for [" & dt.Rows(0)("LastName") & ", " & dt.Rows(0)("FirstName") & "]"
            End If

            sql = "SELECT "
            sql &= "SentEmail.SentEmailID AS SentEmailID, "
            sql &= "SentEmail.UniqueID AS UniqueID, "
            sql &= "SentEmail.DraftedDate AS DraftedDate, "
            sql &= "SentEmail.EmailedDate AS EmailedDate, "
            sql &= "SentEmail.aWhen AS aWhen "
            sql &= "FROM SentEmail "
            sql &= "INNER JOIN SentEmailEmployeeTree ON SentEmail.SentEmailID = SentEmailEmployeeTree.SentEmailID "
            sql &= "WHERE SentEmailEmployeeTree.EmployeeTreeID = " & _employeeTreeId & " "
            ' Newest SentEmailID first, so the item selected at the end is the most recent record.
            sql &= "ORDER BY SentEmail.SentEmailID DESC"

            dt = _mainForm.PMFile.Database.ExecuteReader(sql)

            ' With no rows the list is not cleared and nothing is selected, so ListView2 stays
            ' empty.
            If dt.Rows.Count > 0 Then
                ListView1.Items.Clear()

                Dim dr As DataRow
                Dim dateTimeEmailed As DateTime
                Dim listViewItem As ListViewItem

                For i As Integer = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)

                    ' A null EmailedDate becomes Nothing, that is DateTime.MinValue. The check
                    ' below then skips the row, so only records with an emailed date are listed.
                    If IsDBNull(dr("EmailedDate")) Then
                        dateTimeEmailed = Nothing
                    Else
                        dateTimeEmailed = dr("EmailedDate")
                    End If

                    If dateTimeEmailed <> Nothing Then
                        ' Item text is the date and SubItems(1) is the time.
                        ' ListView1_SelectedIndexChanged reads both positions for the ListView2
                        ' heading.
                        listViewItem = ListView1.Items.Add(dateTimeEmailed.ToShortDateString)
                        listViewItem.SubItems.Add(dateTimeEmailed.ToShortTimeString)
                        listViewItem.SubItems.Add(dr("UniqueID"))

                        ' A record with any aWhen value counts as manually recorded. The same test
                        ' decides whether the "Detail 2" tab is built on selection.
                        If IsDBNull(dr("aWhen")) Then
                            listViewItem.SubItems.Add("Via email")
                        Else
                            listViewItem.SubItems.Add("Manually")
                        End If
                        ' The SentEmailID is kept in Tag. It is the key for both queries in
                        ' ListView1_SelectedIndexChanged.
                        listViewItem.Tag = dr("SentEmailID")
                    End If
                Next

                If ListView1.Items.Count > 0 Then
                    ' Selecting the first item raises SelectedIndexChanged, which fills ListView2
                    ' for the newest record without a click.
                    ListView1.Items(0).Selected = True
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateListView1", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up ListView1 as a single-select, full-row details list with Date, Time, Unique ID and
    ''' Method columns. This column order must match the subitem order that PopulateListView1 adds.
    ''' </summary>
    Private Sub InitListView1()
        ListView1.View = View.Details
        ListView1.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView1.MultiSelect = False
        ListView1.FullRowSelect = True
        ListView1.HideSelection = False

        ' columnHeader0 is a throwaway column. A details-view list always draws its first column
        ' left-aligned, so a dummy column is added first and removed below, and Date keeps its
        ' centred alignment.
        Dim columnHeader0 As ColumnHeader = New ColumnHeader
        Dim columnHeader1 As ColumnHeader = New ColumnHeader
        Dim columnHeader2 As ColumnHeader = New ColumnHeader
        Dim columnHeader3 As ColumnHeader = New ColumnHeader
        Dim columnHeader4 As ColumnHeader = New ColumnHeader

        columnHeader1.Text = "Date"
        columnHeader1.TextAlign = HorizontalAlignment.Center
        columnHeader1.Width = 100

        columnHeader2.Text = "Time"
        columnHeader2.TextAlign = HorizontalAlignment.Center
        columnHeader2.Width = 100

        columnHeader3.Text = "Unique ID"
        columnHeader3.TextAlign = HorizontalAlignment.Center
        columnHeader3.Width = 100

        columnHeader4.Text = "Method"
        columnHeader4.TextAlign = HorizontalAlignment.Center
        columnHeader4.Width = 100

        ListView1.Columns.Add(columnHeader0)
        ListView1.Columns.Add(columnHeader1)
        ListView1.Columns.Add(columnHeader2)
        ListView1.Columns.Add(columnHeader3)
        ListView1.Columns.Add(columnHeader4)

        ListView1.Columns.RemoveAt(0)
    End Sub

    ''' <summary>
    ''' Sets up ListView2 in the same way as ListView1, with name, notified version, current version
    ''' and address columns, in the subitem order filled by ListView1_SelectedIndexChanged.
    ''' </summary>
    Private Sub InitListView2()
        ListView2.View = View.Details
        ListView2.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView2.MultiSelect = False
        ListView2.FullRowSelect = True
        ListView2.HideSelection = False

        Dim columnHeader0 As ColumnHeader = New ColumnHeader
        Dim columnHeader1 As ColumnHeader = New ColumnHeader
        Dim columnHeader2 As ColumnHeader = New ColumnHeader
        Dim columnHeader3 As ColumnHeader = New ColumnHeader
        Dim columnHeader4 As ColumnHeader = New ColumnHeader

        columnHeader1.Text = "Policy Name"
        columnHeader1.TextAlign = HorizontalAlignment.Left
        columnHeader1.Width = 80

        columnHeader2.Text = "Policy Version Notified"
        columnHeader2.TextAlign = HorizontalAlignment.Center
        columnHeader2.Width = 120

        columnHeader3.Text = "Current Policy Version"
        columnHeader3.TextAlign = HorizontalAlignment.Center
        columnHeader3.Width = 120

        columnHeader4.Text = "Emailed Address"
        columnHeader4.TextAlign = HorizontalAlignment.Left
        columnHeader4.Width = 135

        ListView2.Columns.Add(columnHeader0)
        ListView2.Columns.Add(columnHeader1)
        ListView2.Columns.Add(columnHeader2)
        ListView2.Columns.Add(columnHeader3)
        ListView2.Columns.Add(columnHeader4)

        ListView2.Columns.RemoveAt(0)
    End Sub

    Private Sub Timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the load runs only once. The grid fills before ListView1, whose
        ' auto-selection then fills ListView2.
        Timer1.Enabled = False
        PopulateDataGridView1()
        PopulateListView1()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Undoes the highlight a click would leave, keeping the grid display-only.
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Shows the policies and addresses recorded for the selected send, and adds a "Detail 2" tab
    ''' when that record was made by hand. Losing the selection fails the count check, so the
    ''' previous contents stay.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If ListView1.SelectedItems.Count > 0 Then
                Label7.Text = "Policies in the compliance log at " & ListView1.SelectedItems(0).SubItems(1).Text & " on " & ListView1.SelectedItems(0).Text

                Dim sql As String
                sql = "SELECT * "
                sql &= "FROM ((SentEmailEmployeeTree "
                sql &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID) "
                sql &= "INNER JOIN SentEmailPolicyTree ON EmployeeTreePolicyTree.SentEmailPolicyTreeID = SentEmailPolicyTree.SentEmailPolicyTreeID) "
                sql &= "INNER JOIN PolicyTree ON SentEmailPolicyTree.PolicyTreeID = PolicyTree.PolicyTreeID "
                ' Filtering on both the send id and the employee limits rows to this employee's
                ' part of a send that may have gone to many people.
                sql &= "WHERE SentEmailEmployeeTree.SentEmailID = " & ListView1.SelectedItems(0).Tag & " AND "
                sql &= "SentEmailEmployeeTree.EmployeeTreeID = " & _employeeTreeId & " "
                sql &= "ORDER By PolicyTree.NodeOrder ASC"

                Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)

                ListView2.Items.Clear()

                Dim dr As DataRow
                Dim listViewItem As ListViewItem
                Dim version As String
                Dim detail As String
                For i As Integer = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)

                    detail = String.Empty
                    If CBool(dr("Deleted")) = True Then
                        detail = "(Deleted)"
                    End If
                    If String.IsNullOrEmpty(detail) = True Then
                        listViewItem = ListView2.Items.Add(dr("EmailedPolicyName"))
                    Else
                        listViewItem = ListView2.Items.Add(dr("EmailedPolicyName") & " " & detail)
                    End If
                    version = dr("EmailedPolicyMajor").ToString & "." & dr("EmailedPolicyMinor").ToString & "." & dr("EmailedPolicyBuild").ToString & "." & dr("EmailedPolicyRevision").ToString()
                    listViewItem.SubItems.Add(version)
                    version = IIf(IsDBNull(dr("PolicyMajor")), "1", dr("PolicyMajor")) & "."
                    version &= IIf(IsDBNull(dr("PolicyMinor")), "0", dr("PolicyMinor")) & "."
                    version &= IIf(IsDBNull(dr("PolicyBuild")), "0", dr("PolicyBuild")) & "."
                    version &= IIf(IsDBNull(dr("PolicyRevision")), "0", dr("PolicyRevision"))
                    listViewItem.SubItems.Add(version)
                    listViewItem.SubItems.Add(dr("EmailedAddress").ToString)
                Next

                ' Only "Detail 1" is kept at index 0. Each selection adds at most one extra tab,
                ' so removing index 1 drops the one from the last selection.
                If TabControl2.TabPages.Count > 1 Then
                    TabControl2.TabPages.RemoveAt(1)
                End If

                ' The SentEmail row is read again, because the join above does not select aWhere,
                ' aWhen or Notes.
                sql = "SELECT * FROM SentEmail WHERE SentEmailID = " & ListView1.SelectedItems(0).Tag

                dt = _mainForm.PMFile.Database.ExecuteReader(sql)

                If dt.Rows.Count > 0 Then
                    If Not IsDBNull(dt.Rows(0)("aWhen")) Then

                        Dim tabPage1 As Crownwood.DotNetMagic.Controls.TabPage
                        tabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
                        tabPage1.Title = "Detail 2"
                        tabPage1.BackColor = System.Drawing.Color.White

                        Dim cd As New ComplianceDetail2
                        cd.Dock = DockStyle.Fill
                        cd.BackColor = Color.White
                        cd.RichTextBox1.ReadOnly = True
                        tabPage1.Controls.Add(cd)

                        ' Both a null and an empty aWhere show "Not Set". Notes below follow the
                        ' same rule.
                        If Not IsDBNull(dt.Rows(0)("aWhere")) Then
                            If Not String.IsNullOrEmpty(dt.Rows(0)("aWhere").ToString) Then
                                cd.whereLabel.Text = dt.Rows(0)("aWhere").ToString
                            Else
                                cd.whereLabel.Text = "Not Set"
                            End If
                        Else
                            cd.whereLabel.Text = "Not Set"
                        End If

                        cd.whenLabel.Text = dt.Rows(0)("aWhen").ToString

                        If Not IsDBNull(dt.Rows(0)("Notes")) Then
                            If Not String.IsNullOrEmpty(dt.Rows(0)("Notes").ToString) Then
                                cd.RichTextBox1.Text = dt.Rows(0)("Notes").ToString
                            Else
                                cd.RichTextBox1.Text = "Not Set"
                            End If
                        Else
                            cd.RichTextBox1.Text = "Not Set"
                        End If

                        ' The tab is added only after the detail control is filled, and only for
                        ' records with aWhen, matching the "Manually" method label.
                        TabControl2.TabPages.Add(tabPage1)

                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ListView1_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
