''' <summary>
''' Chooses whether the tree views show the background image: RadioButton1 shows it, RadioButton2
''' hides it. The current setting is checked on Load; the caller writes the choice to
''' GlobalINIInst.UseBackGroundImageForTreeView after an OK result and applies it.
''' </summary>
Public Class OptionTreeViewBackGroundImageForm

    Private Sub OptionTreeViewBackGroundImageForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If GlobalINIInst.UseBackGroundImageForTreeView Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
    End Sub

End Class
