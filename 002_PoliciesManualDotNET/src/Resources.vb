Imports TabPage = Crownwood.DotNetMagic.Controls.TabPage

Public Class Resources

    ''' <summary>
    ''' Shared form reference set by InitResourceLibrary or InitBradanorResources. Every other method
    ''' here reads it, so one of those two must run before any tree or viewer call.
    ''' </summary>
    Private Shared _mainForm As MainForm

    ''' <summary>
    ''' Path of the viewer page last generated for a PDF. It is kept between calls so that
    ''' OpenPDFInWebBrowser can delete the previous page before making a new one. It starts as
    ''' Nothing, and File.Exists returns False for that, so the first call skips the delete.
    ''' </summary>
    Private Shared _pdfHtmPath As String
    Public Shared ReadOnly Property PdfHtmPath() As String
        Get
            Return _pdfHtmPath
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the resource tree from a folder, then shows the tab control's first page. Errors
    ''' while building the tree go to a message box, but a failed settings decryption throws to the
    ''' caller.
    ''' </summary>
    Public Shared Sub InitResourceLibrary(ByVal mainForm As MainForm)
        _mainForm = mainForm

        ' The default library root is the Resources folder beside the executable. Only the edition
        ' check below can replace it.
        Dim dirInfo As New IO.DirectoryInfo(Application.StartupPath + "\Resources")

        ' A custom resource path is read from the encrypted settings file only for this assembly
        ' name and only for the Consultant and ConsultantAuthor editions, compared without regard
        ' to case.
        If My.Application.Info.AssemblyName = "PMDotNET" Then
            Dim tmpDecryptedSettingsFileName As String
            Dim publicResourcePath As String
            Dim selectedProductEditionName As String = System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), mainForm.ActivationInst.MyProdInfo.CurProdEdition)
            If String.Compare(selectedProductEditionName, "Consultant", True) = 0 Or _
                String.Compare(selectedProductEditionName, "ConsultantAuthor", True) = 0 Then
                tmpDecryptedSettingsFileName = ""
                publicResourcePath = ""

                ' A fresh GUID gives the decrypted copy its own file name in Decrypted_FileDir, so
                ' it cannot overwrite another decrypted copy there.
                tmpDecryptedSettingsFileName = System.Guid.NewGuid.ToString()

                If Not clsCommonMod.DecryptFile(IO.Path.Combine(CommonAppDataProductDir, SettingsINIFileName), _
                                 IO.Path.Combine(Decrypted_FileDir, tmpDecryptedSettingsFileName + ".ini")) Then
                    Throw New System.Exception("File Decryption failed!")
                End If

                ' Reads the Path key from the Resources section with an empty default. An empty or
                ' whitespace-only value keeps the default folder.
                publicResourcePath = INIAcc.INIRead(IO.Path.Combine(Decrypted_FileDir, tmpDecryptedSettingsFileName + ".ini"), "Resources", "Path", "")

                If publicResourcePath.Trim <> "" Then
                    dirInfo = New IO.DirectoryInfo(publicResourcePath)
                End If

                ' The decrypted copy is removed once the path has been read from it.
                If IO.File.Exists(IO.Path.Combine(Decrypted_FileDir, tmpDecryptedSettingsFileName + ".ini")) Then
                    FileSystem.Kill(IO.Path.Combine(Decrypted_FileDir, tmpDecryptedSettingsFileName + ".ini"))
                End If
            End If
        End If

        Try
            ' Clearing first makes a repeat call replace the tree rather than add a second copy
            ' beside the first.
            _mainForm.TreeControl2.Nodes.Clear()
            AddNodes(dirInfo)
            _mainForm.TabControl3.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Runtime error in [InitResourceLibrary]" + ControlChars.NewLine + _
                    ex.Message, MsgBoxStyle.Information, My.Application.Info.Title)
        End Try

    End Sub

    ' Fill Treeview control with nodes representing files and folders contained by the current targeted directory
    Private Shared Sub AddNodes(ByVal dirInfo As System.IO.DirectoryInfo, Optional ByVal parentNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        ' With no parent, nodes go into the control's root collection; otherwise they go under
        ' parentNode. Both branches add subfolders first, recursing depth-first into each, then
        ' the files. For example, Resources\HR\Leave.rtf gives a root node "HR" with a child
        ' "Leave".
        Dim newNode As Crownwood.DotNetMagic.Controls.Node
        If parentNode Is Nothing Then ' fill the root node based on the current path
            For Each eachDir As IO.DirectoryInfo In dirInfo.GetDirectories()
                newNode = New Crownwood.DotNetMagic.Controls.Node(eachDir.Name)
                newNode.Image = _mainForm.ImageList1.Images(3)
                ' Add the each directory-node to the TreeNodeCollection of the control
                _mainForm.TreeControl2.Nodes.Add(newNode)
                AddNodes(eachDir, newNode)
            Next

            For Each eachFile As IO.FileInfo In dirInfo.GetFiles()
                ' Node text drops the extension, so Leave.rtf and Leave.pdf in one folder show as
                ' two nodes named "Leave". They differ only by icon and by the FileInfo held in
                ' Tag.
                newNode = New Crownwood.DotNetMagic.Controls.Node(IO.Path.GetFileNameWithoutExtension(eachFile.Name))
                ' The extension test ignores case, so ".PDF" also gets the PDF icon. Every other
                ' file, RTF or not, gets the document icon.
                If String.Compare(IO.Path.GetExtension(eachFile.Name), ".pdf", True) = 0 Then
                    newNode.Image = _mainForm.ImageList2.Images(9)
                Else
                    newNode.Image = _mainForm.ImageList1.Images(2)
                End If

                ' Only file nodes carry a Tag; folder nodes keep Tag as Nothing.
                newNode.Tag = eachFile ' store the file system info in node's tag area
                _mainForm.TreeControl2.Nodes.Add(newNode)
            Next
        Else ' fill the node based on the input parent node
            For Each eachDir As IO.DirectoryInfo In dirInfo.GetDirectories()
                newNode = New Crownwood.DotNetMagic.Controls.Node(eachDir.Name)
                newNode.Image = _mainForm.ImageList1.Images(3)
                ' Add the each directory-node to the TreeNodeCollection of the control
                parentNode.Nodes.Add(newNode)
                AddNodes(eachDir, newNode)
            Next

            For Each eachFile As IO.FileInfo In dirInfo.GetFiles()
                newNode = New Crownwood.DotNetMagic.Controls.Node(IO.Path.GetFileNameWithoutExtension(eachFile.Name))

                If String.Compare(IO.Path.GetExtension(eachFile.Name), ".pdf", True) = 0 Then
                    newNode.Image = _mainForm.ImageList2.Images(9)
                Else
                    newNode.Image = _mainForm.ImageList1.Images(2)
                End If

                newNode.Tag = eachFile ' store the file system info in node's tag area
                parentNode.Nodes.Add(newNode)
            Next
        End If
    End Sub

    ' Create the bundled resources tree
    Public Shared Sub InitBradanorResources(ByVal mainForm As MainForm)
        ' Rebuilds the tree the same way as InitResourceLibrary, but from a fixed folder beside
        ' the executable, with no settings lookup and no error handling. It then shows the tab
        ' control's second page instead of the first.
        _mainForm = mainForm

        Dim dirInfo As New IO.DirectoryInfo(Application.StartupPath + "\Resources_BRADANOR")

        _mainForm.TreeControl2.Nodes.Clear()
        AddNodes(dirInfo)
        _mainForm.TabControl3.SelectedIndex = 1
    End Sub

    ' Opens the RTF file in Tern control
    Public Shared Sub OpenRTFInTernWindow(Optional ByVal fileInfo As IO.FileInfo = Nothing)
        ' The file is loaded only when fileInfo is present and its extension is .rtf in any case.
        ' Anything else, including a PDF node, clears the editor by setting Data to an empty
        ' string.
        If Not fileInfo Is Nothing Then ' Tern
            Dim fileExt As String = IO.Path.GetExtension(fileInfo.FullName)
            If String.Compare(fileExt, ".rtf", True) = 0 Then
                _mainForm.Tern2.ReadTerFile(fileInfo.FullName)
                ' Runs the control's field merge on the text just loaded, then clears any
                ' selection.
                _mainForm.Tern2.TerMergeFields("MergeFields", "MergeData", True)
                _mainForm.Tern2.DeselectTerText(True)
            Else
                _mainForm.Tern2.Data = String.Empty
            End If
        Else
            _mainForm.Tern2.Data = String.Empty
        End If
    End Sub

    Public Shared Sub OpenPDFInWebBrowser(Optional ByVal fileInfo As IO.FileInfo = Nothing)
        ' The old viewer page is deleted before anything else, so moving to any node, even a
        ' non-PDF one, removes it. _pdfHtmPath keeps the stale path until another PDF is opened.
        If IO.File.Exists(_pdfHtmPath) Then IO.File.Delete(_pdfHtmPath)

        If Not fileInfo Is Nothing Then ' WebBrowser
            Dim fileExt As String = IO.Path.GetExtension(fileInfo.FullName)
            If String.Compare(fileExt, ".pdf", True) = 0 Then
                ' The returned page path is stored so that the next call can delete it.
                _pdfHtmPath = Pdf.GetPDFViewerHTMPath(fileInfo.FullName)
                _mainForm.WebBrowser1.Navigate(_pdfHtmPath)
            Else
                ' Non-PDF or missing input navigates to an empty address instead of a viewer page.
                _mainForm.WebBrowser1.Navigate("")
            End If
        Else
            _mainForm.WebBrowser1.Navigate("")
        End If
    End Sub

    ' Searching end node in Resources treeview in Documents tab
    Public Shared Function SearchForEndNode(ByRef firstEndNode As Crownwood.DotNetMagic.Controls.Node, Optional ByVal ParentNode As Crownwood.DotNetMagic.Controls.Node = Nothing) As Boolean
        ' NOTE: Does not return the last end node - only the first match

        Dim childNode As Crownwood.DotNetMagic.Controls.Node
        ' Searches depth-first in display order: a child with no children is returned at once;
        ' otherwise its subtree is searched first. For example, root nodes [A (holding B), C] give
        ' B, not C. An empty folder node also counts as an end node. With no nodes at all, it
        ' returns False and leaves firstEndNode unchanged.
        If ParentNode Is Nothing Then
            For kcounter As Integer = 0 To _mainForm.TreeControl2.Nodes.Count - 1
                childNode = _mainForm.TreeControl2.Nodes.Item(kcounter)
                If childNode.Nodes.Count = 0 Then ' no child node => end node
                    firstEndNode = childNode
                    Return True
                Else
                    If SearchForEndNode(firstEndNode, childNode) Then Return True
                End If
            Next
        Else
            For kcounter As Integer = 0 To ParentNode.Nodes.Count - 1
                childNode = ParentNode.Nodes.Item(kcounter)
                If childNode.Nodes.Count = 0 Then ' no child node => end node
                    firstEndNode = childNode
                    Return True
                Else
                    If SearchForEndNode(firstEndNode, childNode) Then Return True
                End If
            Next
        End If

        Return False
    End Function

    ' the routine is used to extract each policy and name it using ref/heading/name/Id
    ' tags is included in document property as a reference
    Public Shared Sub ExtractAllPoliciesToRtfFiles(ByVal targetDirPath As String, ByVal mForm As MainForm, ByVal listView1 As System.Windows.Forms.ListView)
        ' Any exception from the traversal is shown in an error box and swallowed, so the caller
        ' gets no sign of failure.
        Try
            mForm.PolicyTree.TraversePolicyTreeToExtractToRtf(targetDirPath, listView1, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractAllPoliciesToRtfFiles", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
