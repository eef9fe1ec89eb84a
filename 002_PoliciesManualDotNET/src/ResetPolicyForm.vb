Imports System.IO
Imports Crownwood.DotNetMagic.Controls
Imports Microsoft

Public Class ResetPolicyForm

    ''' <summary>
    ''' Set to True only in okButton_Click, so it stays False when the dialog is cancelled or closed
    ''' any other way; the caller reads it through EndNodeSelected after the dialog returns.
    ''' </summary>
    Private _endNodeSelected As Boolean
    ''' <summary>
    ''' Policy name that the candidate search matches against; it must be set through SelNodeText
    ''' before Timer1 fires, because TraverseToCollectTreeNodes calls ToUpper on it and a Nothing
    ''' value raises an error that Timer1_Tick reports in a message box.
    ''' </summary>
    Private _selNodeText As String
    Public ReadOnly Property EndNodeSelected As Boolean
        Get
            Return _endNodeSelected
        End Get
    End Property
    ''' <summary>
    ''' The value is trimmed on assignment, so assigning Nothing throws here rather than later.
    ''' </summary>
    Public WriteOnly Property SelNodeText As String
        Set(ByVal value As String)
            _selNodeText = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Configures both trees and disables the action buttons. The folder scan itself is left to
    ''' Timer1, so it runs only after Load has finished.
    ''' </summary>
    Private Sub ResetPolicyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '
        '*** Text property setting is set at run time
        '
        Me.Text = "Reset " & Terminology.Policy


        '
        Dim tcPolicy2FormsDepth1 As TreeControl = TreeControl1
        With tcPolicy2FormsDepth1
            .AutoEdit = False
            .SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.ColumnsFullRow
            .IgnoreEnsureDisplayedH = True
        End With
        tcPolicy2FormsDepth1 = Nothing
        '
        '*** candidate root node(s)
        '
        Dim tcCandidate As TreeControl = TreeControl2
        With tcCandidate
            .SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.VisualStudio2005)
            .LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Hide
            .AutoEdit = False
            .SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.ColumnsFullRow
            .IgnoreEnsureDisplayedH = True
            .HorizontalScrollbar = Crownwood.DotNetMagic.Controls.ScrollVisibility.Hide
        End With
        tcCandidate = Nothing
        '
        '*** there is no selection
        '
        previewButton.Enabled = False
        okButton.Enabled = False

        ' The designer sets no Interval, so the timer uses the Windows Forms default; Tick
        ' switches it off again, so the scan runs once per showing.
        Timer1.Enabled = True   '*** to trigger Timer1's Tick event


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Disabled first so that a slow scan or an error cannot cause a second tick to rebuild the
        ' trees again.
        Timer1.Enabled = False
        Try
            '
            '*** root folder tailed by "\Resources"
            '
            Dim dirInfo As New System.IO.DirectoryInfo(Application.StartupPath & "\Resources")
            '
            '*** clear all nodes
            '
            TreeControl1.Nodes.Clear()
            '
            '*** prepare tree control for policies
            '
            AddNodes(dirInfo)   '*** prepare tree control for policies
            '
            '*** clear all nodes
            '
            TreeControl2.Nodes.Clear()
            '
            '*** prepare candidate root node(s)
            '
            TraverseToCollectTreeNodes()

            '
            '*** select the fist node, if any
            '
            If TreeControl2.Nodes.Count > 0 Then
                ' Selecting the first candidate raises TreeControl2_AfterSelect, which selects the
                ' matching file in TreeControl1 and so enables Preview and OK without any user
                ' action.
                TreeControl2.Nodes.GetFirstNode.Select()
            End If
            '
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Depth-first walk over TreeControl1 that copies matching file names into TreeControl2. Only
    ''' nodes with a Tag (files) are tested, but folders are still descended into. A match is
    ''' case-insensitive containment in either direction. For example, with _selNodeText "Leave",
    ''' the file "Annual Leave" matches because "ANNUAL LEAVE" contains "LEAVE"; with _selNodeText
    ''' "Sick Leave Rules", the file "Sick Leave" matches the other way round. Candidates carry only
    ''' the text, so files with the same name in different folders give duplicate candidates.
    ''' </summary>
    Private Sub TraverseToCollectTreeNodes(Optional ByVal pNode As Node = Nothing)

        Dim cnode As Node
        Dim nodeText As String
        Dim n2Node As Node

        ' Nothing means start from TreeControl1's root nodes; otherwise only pNode's children are
        ' walked. Both branches apply the same test.
        If pNode Is Nothing Then

            For i As Integer = 0 To TreeControl1.Nodes.Count - 1

                cnode = TreeControl1.Nodes(i)
                If cnode.Tag IsNot Nothing Then
                    nodeText = cnode.Text.Trim
                    If InStr(nodeText.ToUpper(), _selNodeText.ToUpper()) > 0 _
                    Or InStr(_selNodeText.ToUpper(), nodeText.ToUpper()) > 0 Then
                        n2Node = New Node
                        n2Node.Text = cnode.Text
                        TreeControl2.Nodes.Add(n2Node)
                    End If
                End If
                '
                '*** recursive
                '
                TraverseToCollectTreeNodes(cnode)
            Next
        Else
            For i As Integer = 0 To pNode.Nodes.Count - 1

                cnode = pNode.Nodes(i)
                If cnode.Tag IsNot Nothing Then
                    nodeText = cnode.Text.Trim
                    If InStr(nodeText.ToUpper(), _selNodeText.ToUpper()) > 0 _
                    Or InStr(_selNodeText.ToUpper(), nodeText.ToUpper()) > 0 Then
                        n2Node = New Node
                        n2Node.Text = cnode.Text
                        TreeControl2.Nodes.Add(n2Node)
                    End If
                End If
                '
                '*** recursive
                '
                TraverseToCollectTreeNodes(cnode)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Searches TreeControl1 depth-first for the first file node whose trimmed text equals the
    ''' candidate text, then selects it and returns True so that every recursion level stops.
    ''' Because AddNodes adds folders before files at each level, a name that exists in several
    ''' folders resolves to the file in the first subfolder reached in that order, ahead of a file
    ''' of the same name directly at that level.
    ''' </summary>
    Private Function TraverseToSelectTreeNode(ByVal selCandidateNodeText As String, _
                                              Optional ByVal pNode As Node = Nothing) As Boolean

        Dim cnodeText As String
        Dim cnode As Node

        If pNode Is Nothing Then

            For i As Integer = 0 To TreeControl1.Nodes.Count - 1

                cnode = TreeControl1.Nodes(i)
                If cnode.Tag IsNot Nothing Then
                    cnodeText = cnode.Text.Trim

                    ' The False argument makes the comparison case-sensitive, unlike the
                    ' containment test used to collect candidates.
                    If String.Compare(cnodeText, selCandidateNodeText, False) = 0 Then
                        cnode.Select()
                        Return True
                    End If
                End If
                '
                '*** recursive
                '
                If TraverseToSelectTreeNode(selCandidateNodeText, cnode) Then
                    Return True
                End If
            Next
        Else
            For i As Integer = 0 To pNode.Nodes.Count - 1

                cnode = pNode.Nodes(i)
                If cnode.Tag IsNot Nothing Then
                    cnodeText = cnode.Text.Trim

                    If String.Compare(cnodeText, selCandidateNodeText, False) = 0 Then
                        cnode.Select()
                        Return True
                    End If
                End If
                '
                '*** recursive
                '
                If TraverseToSelectTreeNode(selCandidateNodeText, cnode) Then
                    Return True
                End If
            Next
        End If
        Return False

    End Function

    ''' <summary>
    ''' Builds TreeControl1 as a copy of the directory tree. Folders get image 3 and no Tag. Files
    ''' get image 2, their name without extension, and their FileInfo as Tag. At each level
    ''' subfolders are added before files. Directory errors, such as a missing Resources folder, are
    ''' not handled here and propagate to Timer1_Tick.
    ''' </summary>
    Private Sub AddNodes(ByVal dirInfo As DirectoryInfo, _
                        Optional ByVal parentNode As Crownwood.DotNetMagic.Controls.Node = Nothing)

        Dim dirinfoChild As DirectoryInfo
        Dim fileinfoChild As FileInfo
        Dim dnode As Crownwood.DotNetMagic.Controls.Node

        If parentNode Is Nothing Then
            For Each dirinfoChild In dirInfo.GetDirectories
                dnode = New Crownwood.DotNetMagic.Controls.Node(dirinfoChild.Name)
                dnode.Image = ImageList1.Images(3)
                TreeControl1.Nodes.Add(dnode)
                AddNodes(dirinfoChild, dnode)
            Next dirinfoChild

            For Each fileinfoChild In dirInfo.GetFiles
                dnode = New Crownwood.DotNetMagic.Controls.Node(Path.GetFileNameWithoutExtension(fileinfoChild.Name))
                dnode.Image = ImageList1.Images(2)
                ' The Tag is what marks a node as a selectable policy: the search, selection and
                ' button logic all use Tag IsNot Nothing to tell files from folders.
                dnode.Tag = fileinfoChild
                TreeControl1.Nodes.Add(dnode)
            Next fileinfoChild
        Else
            For Each dirinfoChild In dirInfo.GetDirectories
                dnode = New Crownwood.DotNetMagic.Controls.Node(dirinfoChild.Name)
                dnode.Image = ImageList1.Images(3)
                parentNode.Nodes.Add(dnode)
                AddNodes(dirinfoChild, dnode)
            Next dirinfoChild

            For Each fileinfoChild In dirInfo.GetFiles
                dnode = New Crownwood.DotNetMagic.Controls.Node(Path.GetFileNameWithoutExtension(fileinfoChild.Name))
                dnode.Image = ImageList1.Images(2)
                dnode.Tag = fileinfoChild
                parentNode.Nodes.Add(dnode)
            Next fileinfoChild
        End If
    End Sub

    Private Sub previewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewButton.Click

        Dim frm As New PreviewResourceForm
        ' Preview is enabled only while the selected node has a Tag, so the value passed here is
        ' that file's FileInfo.
        frm.SelectedFileInfo = TreeControl1.SelectedNode.Tag
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click

        ' Set before Close so the value can be read once ShowDialog returns.
        _endNodeSelected = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' When the user picks a node that differs from the selected candidate, the candidate selection
    ''' is cleared so the two trees never appear to disagree. Preview and OK are enabled only for
    ''' file nodes.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect

        If TreeControl1.SelectedNode IsNot Nothing Then

            If CheckTreeControl2ForThePolicy(TreeControl1.SelectedNode.Text.Trim) = False Then
                TreeControl2.ClearSelection()
            End If
            If TreeControl1.SelectedNode.Tag IsNot Nothing Then
                previewButton.Enabled = True
                okButton.Enabled = True
            Else
                previewButton.Enabled = False
                okButton.Enabled = False
            End If

        Else
            previewButton.Enabled = False
            okButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a candidate is selected and its trimmed text equals nodeText exactly,
    ''' including case.
    ''' </summary>
    Private Function CheckTreeControl2ForThePolicy(ByVal nodeText As String) As Boolean

        If TreeControl2.SelectedNode IsNot Nothing Then
            If String.Compare(nodeText, TreeControl2.SelectedNode.Text.Trim, False) = 0 Then
                Return True
            Else
                Return False
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Double-clicking acts as OK only when OK is already enabled, which means a file node is
    ''' selected; double-clicking a folder does nothing.
    ''' </summary>
    Private Sub TreeControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeControl1.DoubleClick

        If TreeControl1.SelectedNode IsNot Nothing Then
            If okButton.Enabled Then
                okButton.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selecting a candidate selects its file in TreeControl1. The resulting
    ''' TreeControl1_AfterSelect finds equal texts, so it keeps this candidate selected and enables
    ''' the buttons. Focus then moves to the tree so the chosen file is shown as active.
    ''' </summary>
    Private Sub TreeControl2_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterSelect

        If TreeControl2.SelectedNode IsNot Nothing Then

            If TraverseToSelectTreeNode(TreeControl2.SelectedNode.Text.Trim, Nothing) Then
                TreeControl1.Focus()
            End If

        End If
    End Sub

End Class
