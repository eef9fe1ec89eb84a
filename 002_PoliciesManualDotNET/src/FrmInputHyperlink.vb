''' <summary>
''' Asks for a hyperlink's displayed text (txtDesc) and target (txtLink), and for a new link its
''' style (NumStyle, the editor's character style bits: 1 underline, 2 bold, 4 italic, 8
''' strikeout) and colour. The colour is shown as txtColor's BackColor and kept in its Tag as a
''' Color, which is what the caller reads. Editing an existing link hides the style and colour
''' controls.
''' </summary>
Public Class FrmInputHyperlink

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' A new link starts underlined and blue; the caller overwrites both when editing.
        txtColor.Tag = txtColor.BackColor
    End Sub

    Private Sub btnSelectColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectColor.Click
        ColorDialog1.Color = CType(txtColor.Tag, Color)
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtColor.BackColor = ColorDialog1.Color
            txtColor.Tag = ColorDialog1.Color
        End If
    End Sub

End Class
