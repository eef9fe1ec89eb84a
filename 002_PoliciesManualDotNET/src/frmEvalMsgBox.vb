Imports System.IO

''' <summary>
''' A read-only message box. With no msgFile set, it is the notice the evaluation edition shows in
''' place of a command it does not run; it only informs and unlocks nothing. Given msgFile, it shows
''' that RTF file from the program folder instead, as the Modification History command does with
''' ModifLog.rtf. MainForm must be set before Load.
''' </summary>
Public Class frmEvalMsgBox
    Private _mainForm As MainForm
    Private _msgFile As String = String.Empty

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' File name in the program folder. It is read when set, so a missing or unreadable file
    ''' throws to the caller, before the form is shown.
    ''' </summary>
    Public WriteOnly Property msgFile() As String
        Set(ByVal value As String)
            RichTextBox1.LoadFile(Path.Combine(Application.StartupPath, value), RichTextBoxStreamType.RichText)
            _msgFile = value
        End Set
    End Property

    Private Sub frmEvalMsgBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If String.IsNullOrEmpty(_msgFile) Then
            Me.Text = _mainForm.ProdTitle & " - Evaluation Version"
            RichTextBox1.Text = "This feature is not available in the evaluation version of " & _mainForm.ProdTitle & "." & vbCrLf & vbCrLf & _
                "To use every feature, please purchase and activate the full version."
        Else
            Me.Text = _mainForm.ProdTitle
            ' Modification histories are longer than the notice, so the box opens larger.
            Me.Size = New Size(CInt(640 * (GCurDpi / 96)), CInt(480 * (GCurDpi / 96)))
        End If
    End Sub

End Class
