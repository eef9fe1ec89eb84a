Imports System.IO
''' <summary>
''' Shows the quick-start guide page in the embedded browser, titled from the main form's product
''' title. Load gets the page path from Pdf.GetPDFViewerHTMPath, using the startup folder and
''' ProdQGuide, and navigates only if that file exists. It keeps the path so FormClosed can delete
''' the page. MainForm must be set before the form loads, because Load reads its ProdTitle.
''' </summary>
Public Class frmUserGuide
    Private _htmPath As String
    Private _mainForm As MainForm
    Public WriteOnly Property MainForm As MainForm
        Set(value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub frmUserGuide_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' If Load never set the path it is still Nothing, File.Exists returns False, and nothing
        ' is deleted.
        If File.Exists(_htmPath) Then
            FileSystem.Kill(_htmPath)
        End If

    End Sub

    Private Sub frmUserGuide_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = _mainForm.ProdTitle & " QuickStart Guide"
        DontDispCheckBox.Visible = False
        _htmPath = Pdf.GetPDFViewerHTMPath(Path.Combine(Application.StartupPath, ProdQGuide))
        If File.Exists(_htmPath) Then
            WebBrowser1.Navigate(_htmPath)
        End If

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()

    End Sub

End Class
