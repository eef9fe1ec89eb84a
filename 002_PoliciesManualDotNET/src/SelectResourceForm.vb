Imports Policies_Manual_DotNET.clsCommonMod
Imports Policies_Manual_DotNET.Module1
Imports Policies_Manual_DotNET.clsINI
Imports System.IO
''' <summary>
''' Modal picker whose tree is filled only after the form loads; OK and Preview are enabled only
''' while a file node is selected, and callers read EndNodeSelected once it closes.
''' </summary>
Public Class SelectResourceForm

    ''' <summary>
    ''' Timer1_Tick reads the current edition from this in the PMDotNET build, so it must be set
    ''' before the form is shown there.
    ''' </summary>
    Public ActivationInst As BRADANOR_Product_Activation.clsActivation
    ''' <summary>
    ''' Stays False unless OK is clicked; Cancel and closing the window leave it unchanged.
    ''' </summary>
    Private _endNodeSelected As Boolean
    Public ReadOnly Property EndNodeSelected() As Boolean
        Get
            Return _endNodeSelected
        End Get

    End Property

    Private Sub SelectResourceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Select Resource"
        PreviewButton.Enabled = False
        OkButton.Enabled = False

        ' The directory scan waits for the first Timer1 tick, so the form can finish loading and
        ' appear before the tree is built.
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the tree is built once rather than on every interval.
        Timer1.Enabled = False
        ' The default root is the Resources folder beside the executable. It is replaced only in
        ' the PMDotNET build, for the Consultant or ConsultantAuthor edition, when the settings
        ' file names a non-blank path.
        Dim dirInfoInst As New System.IO.DirectoryInfo(Application.StartupPath & "\Resources")
        Dim decryptRetVal As Boolean
        If (My.Application.Info.AssemblyName = "PMDotNET") Then
            ' Edition names are compared case-insensitively.
            If (System.String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), ActivationInst.MyProdInfo.CurProdEdition), "Consultant", True) = 0) Or (System.String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), ActivationInst.MyProdInfo.CurProdEdition), "ConsultantAuthor", True) = 0) Then
                Dim tempStr As String
                Dim tempStr2 As String
                tempStr = ""
                tempStr2 = ""
                ' A new GUID names the decrypted copy, so each run writes a distinct file.
                tempStr = Guid.NewGuid().ToString
                decryptRetVal = DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), Path.Combine(Decrypted_FileDir, tempStr & ".ini"))
                ' Throwing here leaves the handler before the tree is cleared or filled.
                If decryptRetVal = False Then Throw New Exception("File Decryption failed!")
                tempStr2 = INIAcc.INIRead(Path.Combine(Decrypted_FileDir, tempStr & ".ini"), "Resources", "Path", "")
                ' A blank or whitespace-only path keeps the default folder.
                If tempStr2.Trim <> "" Then dirInfoInst = New System.IO.DirectoryInfo(tempStr2)
                ' The decrypted copy is deleted once its value has been read.
                If File.Exists(Path.Combine(Decrypted_FileDir, tempStr & ".ini")) = True Then Kill(Path.Combine(Decrypted_FileDir, tempStr & ".ini"))
            End If
        End If
        Me.TreeControl1.Nodes.Clear()
        Try
            AddNodes(dirInfoInst)
        Catch ex As IOException
            MessageBox.Show(ex.Message, Me.Text)
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first fill: with no parentNode, nodes go to the tree root, otherwise under parentNode,
    ''' with folders before files at each level. Folder nodes have no Tag, while file nodes hold
    ''' their FileInfo there, which is how the Click handler tells a document apart. For example,
    ''' Resources\HR\Leave.doc gives a root folder node HR with a child Leave tagged with that file.
    ''' </summary>
    Private Sub AddNodes(ByVal dirInfo As DirectoryInfo, Optional ByVal parentNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        If parentNode Is Nothing Then
            For Each subDir As DirectoryInfo In dirInfo.GetDirectories()
                Dim nodeInst As New Crownwood.DotNetMagic.Controls.Node(subDir.Name)
                nodeInst.Image = ImageList1.Images.Item(3)
                Me.TreeControl1.Nodes.Add(nodeInst)
                AddNodes(subDir, nodeInst)
            Next
            For Each subFile As FileInfo In dirInfo.GetFiles()
                ' The extension is dropped from the label, so "Leave.doc" shows as "Leave".
                Dim nodeInst As Crownwood.DotNetMagic.Controls.Node = New Crownwood.DotNetMagic.Controls.Node(Path.GetFileNameWithoutExtension(subFile.Name))
                nodeInst.Image = ImageList1.Images.Item(2)
                nodeInst.Tag = subFile
                Me.TreeControl1.Nodes.Add(nodeInst)
            Next
        Else
            For Each subDir As DirectoryInfo In dirInfo.GetDirectories()
                Dim nodeInst As New Crownwood.DotNetMagic.Controls.Node(subDir.Name)
                nodeInst.Image = ImageList1.Images.Item(3)
                parentNode.Nodes.Add(nodeInst)


                AddNodes(subDir, nodeInst)
            Next
            For Each subFile As FileInfo In dirInfo.GetFiles()
                Dim nodeInst As Crownwood.DotNetMagic.Controls.Node = New Crownwood.DotNetMagic.Controls.Node(Path.GetFileNameWithoutExtension(subFile.Name))
                nodeInst.Image = ImageList1.Images.Item(2)
                nodeInst.Tag = subFile
                parentNode.Nodes.Add(nodeInst)


            Next
        End If
    End Sub

   Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        Dim tempFrm As New PreviewResourceForm
        ' The preview gets the FileInfo stored in the selected node's Tag.
        tempFrm.SelectedFileInfo = Me.TreeControl1.SelectedNode.Tag
        tempFrm.ShowDialog()
        tempFrm.Dispose()

    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        _endNodeSelected = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TreeControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeControl1.Click, TreeControl1.KeyUp
        ' Both buttons are enabled only for a node with a Tag, meaning a file; a folder or no
        ' selection disables them.
        If Not Me.TreeControl1.SelectedNode Is Nothing Then
            If Not Me.TreeControl1.SelectedNode.Tag Is Nothing Then
                PreviewButton.Enabled = True
                OkButton.Enabled = True
            Else
                PreviewButton.Enabled = False
                OkButton.Enabled = False

            End If
        Else
            PreviewButton.Enabled = False
            OkButton.Enabled = False

        End If
    End Sub

    Private Sub TreeControl1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeControl1.DoubleClick
        If Not Me.TreeControl1.SelectedNode Is Nothing Then
            ' Double-click confirms only when a click has already enabled OK for a file node.
            If OkButton.Enabled = True Then
                OkButton.PerformClick()
            End If
        End If


    End Sub
End Class
