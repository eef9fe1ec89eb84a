Public Class ExportTocWinForm

#Region "Public Enums"
    ''' <summary>
    ''' The numeric values are what callers receive through ExpFileType, so renumbering a member
    ''' changes what they read.
    ''' </summary>
    Public Enum ExportFileSelection
        RTF = 1
        HTML = 2
        PDF = 3

    End Enum
#End Region

#Region "Module Variables"
    ''' <summary>
    ''' Starts as RTF, so ExpFileType reports 1 even when the dialog closes without OK.
    ''' </summary>
    Private _expFileType As ExportFileSelection = ExportFileSelection.RTF
    Private _mainForm As MainForm
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Returns the enum as its underlying number, for example 3 after PDF is chosen.
    ''' </summary>
    Public ReadOnly Property ExpFileType() As Integer

        Get
            Return _expFileType
        End Get

    End Property
    ''' <summary>
    ''' Must be set before OK is clicked in the demo edition, because that path uses the stored
    ''' form's Timer6.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal frmMain As MainForm)
            _mainForm = frmMain
        End Set

    End Property
#End Region

#Region "EventProcs"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Returns before the radio buttons are read, so the form stays open and the selection is
        ' unchanged.
        If IsDemoVersion Then
            _mainForm.Timer6.Enabled = True
            Exit Sub
        End If
        If rdoRTF.Checked Then
            _expFileType = ExportFileSelection.RTF
        ElseIf rdoPDF.Checked Then
            _expFileType = ExportFileSelection.PDF

        Else
            ' Reached only when neither button is checked; the dialog then stays open with no
            ' result set.
            MessageBox.Show("Choose the option, Please.", "Option", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Only this path records a new selection, so a caller should read ExpFileType only after
        ' an OK result.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ExportTocWinForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The title is built at load time from Terminology.Handbook, replacing the designer's
        ' fixed caption.
        Text = "Export " & Terminology.Handbook
        'Have RTF preselected as a sensible default
        rdoRTF.Checked = True
    End Sub
#End Region

End Class
