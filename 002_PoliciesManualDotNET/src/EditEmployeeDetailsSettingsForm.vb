''' <summary>
''' Chooses which employee details must be filled in: CheckBox1 first name, CheckBox2 last name and
''' CheckBox3 email. The caller ticks the boxes from the EmployeeDetailsSetting table before
''' showing the dialog and writes them back to that table on OK.
''' </summary>
Public Class EditEmployeeDetailsSettingsForm

    Private Sub EditEmployeeDetailsSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AcceptButton = okButton
    End Sub

End Class
