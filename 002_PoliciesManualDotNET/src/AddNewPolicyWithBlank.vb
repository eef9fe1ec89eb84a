Public Class AddNewPolicyWithBlank
    ''' <summary>
    ''' Set by the caller through the MainForm property before the dialog is shown; the OK, employee
    ''' and tag handlers all dereference it for ProdTitle, PMFile and the child dialogs.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Holds the chosen employee IDs; stays Nothing when EmployeeTree has no row with PNodeID 0, in
    ''' which case the employee button is disabled.
    ''' </summary>
    Private _whomToApply As ArrayList
    ''' <summary>
    ''' Stays Nothing until the tag dialog is first confirmed with OK, so callers reading
    ''' TagsArrayList must handle Nothing.
    ''' </summary>
    Private _tagsArrayList As ArrayList

    Public ReadOnly Property TagsArrayList() As ArrayList
        Get
            Return _tagsArrayList
        End Get
    End Property

    Public ReadOnly Property WhomToApply() As ArrayList
        Get
            Return _whomToApply
        End Get
    End Property

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub AddNewPolicyWithBlank_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, including when focus returns from the tag or employee dialogs,
        ' so typing always resumes in the name box.
        Me.policyNameTextBox.Focus()
    End Sub

    Private Sub AddNewPolicyWithBlank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Add new " & Terminology.Policy
        Me.Label1.Text = Terminology.Policy & " name :"

        ' Must run on Load so the default list exists before the user can open the employee
        ' dialog.
        InitWhomToApplyArrayList()
    End Sub

    Private Sub InitWhomToApplyArrayList()
        Dim sqlStatement As String = "SELECT * FROM EmployeeTree WHERE PNodeID = 0"
        'table to store employees
        Dim empTable As DataTable
        empTable = BradanorCommData.EmpListDb.ExecuteReader(sqlStatement)
        ' Only the first matching row's EmployeeTreeID seeds the list, which gives the "All by
        ' default" choice the label describes.
        If empTable.Rows.Count > 0 Then
            _whomToApply = New ArrayList
            _whomToApply.Add(empTable.Rows(0).Item("EmployeeTreeID"))
        Else
            Me.selectEmployeesButton.Enabled = False
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The name is trimmed before both checks, so "  Leave  " is tested and looked up as
        ' "Leave", and a name of only spaces counts as empty.
        If String.IsNullOrEmpty(policyNameTextBox.Text.Trim) Then
            MessageBox.Show("Please, type " & Terminology.Policy & " name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Clears any leftover whitespace so the box is truly empty when focus returns.
            Me.policyNameTextBox.Text = String.Empty
            Me.policyNameTextBox.Focus()
            Return
        Else
            If SameHeadingOrPolicyTitleExists(policyNameTextBox.Text.Trim) Then
                MessageBox.Show("The same name of " & Terminology.Policy & " title already exists!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' Selecting the duplicate name lets the user overwrite it at once.
                Me.policyNameTextBox.SelectAll()
                Me.policyNameTextBox.Focus()
                Return
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub policyNameTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles policyNameTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes through the same validation as clicking OK rather than closing the dialog
            ' directly.
            OkButton.PerformClick()
        End If
    End Sub

    Private Function SameHeadingOrPolicyTitleExists(ByVal policyTitle As String) As Boolean
        ' Single quotes are doubled so the name fits inside the SQL literal, e.g. O'Brien becomes
        ' 'O''Brien'.
        Dim sqlStatement = "SELECT * FROM PolicyTree WHERE PolicyName = '" & policyTitle.Replace("'", "''") & "'"

        Dim policyTreeTable As DataTable
        policyTreeTable = _mainForm.PMFile.Database.ExecuteReader(sqlStatement)
        If policyTreeTable.Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub selectEmployeesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectEmployeesButton.Click
        Try
            ' When no default employee row was found, the click does nothing.
            If _whomToApply IsNot Nothing Then
                Using selectEmployeesForm As New SelectEmployeesForm
                selectEmployeesForm.MainForm = _mainForm
                selectEmployeesForm.WhomToApply = _whomToApply

                If selectEmployeesForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The list is replaced only on OK; on Cancel, _whomToApply is not reassigned.
                    _whomToApply = selectEmployeesForm.WhomToApply
                End If
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in selectEmployeesButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub selectTagsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectTagsButton.Click
        Using sform As New AssignToTagsForm
        sform.MainForm = _mainForm
        ' May pass Nothing on the first use, before any tags were chosen.
        sform.TagsArrayList = _tagsArrayList

        If sform.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Rebuilt from scratch, so the result is exactly the items left in ListView2, each Tag
            ' converted to Integer; on Cancel the earlier list is kept.
            _tagsArrayList = New ArrayList
            For i As Integer = 0 To sform.ListView2.Items.Count - 1
                _tagsArrayList.Add(CInt(sform.ListView2.Items.Item(i).Tag))
            Next
        End If
        End Using
    End Sub

End Class
