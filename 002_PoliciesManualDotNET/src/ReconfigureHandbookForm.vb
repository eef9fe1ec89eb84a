''' <summary>
''' Chooses how a new policy is added: RadioButton1 for the step-by-step wizard, RadioButton2 for
''' a blank policy. The current setting is checked on Load; the caller writes the choice to
''' GlobalINIInst.UseWizard after an OK result.
''' </summary>
Public Class ReconfigureHandbookForm

    Private Sub ReconfigureHandbookForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Reconfigure " & Terminology.Handbook
        GroupBox1.Text = "Adding a new " & Terminology.Policy
        RadioButton1.Text = "Use the wizard to write the new " & Terminology.Policy
        RadioButton2.Text = "Start from a blank " & Terminology.Policy

        If GlobalINIInst.UseWizard Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
    End Sub

End Class
