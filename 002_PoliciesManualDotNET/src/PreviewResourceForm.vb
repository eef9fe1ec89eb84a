Imports System.IO
Imports SubSystems.TE

Public Class PreviewResourceForm
    ''' <summary>
    ''' Must be set before the form loads, since Load reads its FullName, and a Nothing value fails
    ''' there.
    ''' </summary>
    Private _selectedFileInfo As FileInfo

    Sub New()
        Tern.TerSetLicenseKey("XXXXX-XXXXX-XXXXX")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub PreviewResourceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Preview Resource"
        ' These settings are applied before ReadTerFile, so they are in effect when the file
        ' loads.
        Tern1.TerSetFlags2(True, 512)
        Tern1.TerCommand(744)
        Tern1.TerSetFlags2(True, 1073741824)

        Tern1.ReadTerFile(_selectedFileInfo.FullName)
        Tern1.TerCommand(717)
    End Sub

    ''' <summary>
    ''' The property has no type, so value arrives as Object and is converted to FileInfo on
    ''' assignment.
    ''' </summary>
    WriteOnly Property SelectedFileInfo()
        Set(ByVal value)
            _selectedFileInfo = value
        End Set
    End Property
End Class
