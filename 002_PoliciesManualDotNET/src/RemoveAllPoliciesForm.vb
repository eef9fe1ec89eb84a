''' <summary>
''' Asks before emptying the handbook, then hands itself to PolicyTree.RemoveAllPolicies, which
''' reports each node it removes in Label1 and ProgressBar1 and ends with "Completed!" or
''' "Suspended!". Policies that were ever emailed are only flagged deleted, the rest are removed
''' from the handbook. MainForm must be set before Load; the caller reloads the tree afterwards.
''' </summary>
Public Class RemoveAllPoliciesForm
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub RemoveAllPoliciesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Remove All " & Terminology.Policy & " Entries"
        Label1.Text = "Every " & Terminology.Heading & " and " & Terminology.Policy & " will be removed from the " & _
                      Terminology.Handbook & ". Click Remove to continue."
        ProgressBar1.Value = 0
    End Sub

    Private Sub removeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles removeButton.Click
        removeButton.Enabled = False
        closeButton.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            _mainForm.PolicyTree.RemoveAllPolicies(Me)
        Finally
            Me.Cursor = Cursors.Default
            ' Removal cannot be undone, so the only way left is Close.
            closeButton.Text = "Close"
            closeButton.DialogResult = Windows.Forms.DialogResult.OK
            closeButton.Enabled = True
        End Try
    End Sub

End Class
