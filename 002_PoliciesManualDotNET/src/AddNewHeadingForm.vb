Option Strict On

Public Class AddNewHeadingForm
    ''' <summary>
    ''' Must be set before the user presses OK, because both checks in btnOK_Click read ProdTitle
    ''' and PMFile through it.
    ''' </summary>
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the empty check before the duplicate check, and sets DialogResult.OK only when both
    ''' pass. Both checks use the trimmed text, so "  Intro " is checked as "Intro".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'no name, cancel
        If String.IsNullOrEmpty(headingNameTextBox.Text.Trim) Then
            MessageBox.Show("Please, type " & Terminology.Heading & " name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            ' Clears whitespace-only input so the user starts again from an empty box.
            headingNameTextBox.Text = String.Empty
            headingNameTextBox.Focus()
            Return
        End If

        'same name, cancel
        If SameHeadingOrPolicyTitleExists(headingNameTextBox.Text.Trim) = True Then
            MessageBox.Show("The same name of " & Terminology.Heading & " or " & Terminology.Policy & " title already exists!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            ' Selecting the duplicate lets the next keystroke replace it.
            headingNameTextBox.SelectAll()
            headingNameTextBox.Focus()
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub headingNameTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles headingNameTextBox.KeyDown
        ' Enter goes through PerformClick, so it gets the same validation as the OK button.
        If e.KeyCode = Keys.Enter Then btnOK.PerformClick()
    End Sub

    Private Sub AddHeading_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        headingNameTextBox.Focus()
    End Sub

    Private Sub AddHeading_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Me.Text = "Add New " & Terminology.Heading
		Label1.Text = Terminology.Heading & " Name:"
    End Sub

    ''' <summary>
    ''' Any matching row in PolicyTree counts as a duplicate, whether it is a heading or a policy.
    ''' </summary>
    Private Function SameHeadingOrPolicyTitleExists(ByVal policyTitle As String) As Boolean
        ' Doubling single quotes keeps a name like O'Brien inside the SQL literal as 'O''Brien'.
        Dim sql As String = "SELECT * FROM PolicyTree WHERE PolicyName = '" & policyTitle.Replace("'", "''") & "'"

        Dim sameTitleTable As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)

        If sameTitleTable.Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function

End Class
