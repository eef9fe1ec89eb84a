''' <summary>
''' The save prompt used while policy version control is on. Yes saves, No discards the edit and
''' Cancel, offered only when the caller allows it, keeps the form open that was being closed.
''' CheckBox1 marks the save as a major change, which the caller passes on to SavePolicyInfo so
''' the major version number is raised instead of the revision.
''' </summary>
Public Class SavePolicyWarningForm

    Public Sub New(ByVal title As String, ByVal allowCancel As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = title
        Label1.Text = "Would you like to save these changes? Version control is on, so saving gives this " & _
                      Terminology.Policy & " a new version number."
        CheckBox1.Text = "This is a major change (start a new major version of the " & Terminology.Policy & ")"
        CheckBox1.Checked = False
        ' Without Cancel the two remaining buttons move right, into the space Cancel would take.
        cancelButton.Visible = allowCancel
        If Not allowCancel Then
            noButton.Left = cancelButton.Left
            yesButton.Left = cancelButton.Left - yesButton.Width - 6
        End If
        Me.AcceptButton = yesButton
    End Sub

End Class
