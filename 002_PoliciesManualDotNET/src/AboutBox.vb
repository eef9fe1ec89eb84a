''' <summary>
''' Shows the product's title, version, copyright and company from the assembly, and the edition
''' and year version from the activation object the main form holds, marked as an evaluation where
''' it is one. MainForm must be set before Load.
''' </summary>
Public NotInheritable Class AboutBox
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim editionName As String = [Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _mainForm.ActivationInst.MyProdInfo.CurProdEdition)
        Dim editionText As String

        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.Title

        ' The edition names are shown as the splash screen shows them.
        Select Case editionName
            Case "Professional"
                editionText = "Professional Version"
            Case "Enterprise"
                editionText = "Professional Gold Version"
            Case "Consultant"
                editionText = "Enterprise Version"
            Case "ConsultantAuthor"
                editionText = "Consultant Version"
            Case Else
                editionText = editionName & " Version"
        End Select
        If _mainForm.ActivationInst.MyProdInfo.IsDemoVersion Then
            editionText &= " - Evaluation"
        End If
        LabelEdition.Text = editionText

        LabelVersion.Text = String.Format("Version {0} ({1})", _mainForm.ActivationInst.MyProdInfo.YearVersion, My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName
    End Sub

End Class
