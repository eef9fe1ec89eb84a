#Region "Imports"
Imports Crownwood.DotNetMagic.Controls
Imports System.IO

#End Region

''' <summary>
''' Read-only viewer for a policy's saved versions. The upper left tree lists policies, the lower
''' tree lists the versions of a logged policy, and the right panel holds a Tern editor that shows
''' the chosen version file.
''' </summary>
Public Class PolicyLogForm

#Region " Private Declarations "

    ''' <summary>
    ''' Set through the write-only MainForm property. Load and both tree handlers read it, so it
    ''' must be assigned before the form is shown.
    ''' </summary>
    Private _mainForm As MainForm

    ''' <summary>
    ''' Created in Load and reused for every version shown; the tree and menu handlers all work
    ''' through this one instance.
    ''' </summary>
    Private _tern1 As SubSystems.TE.Tern

    ''' <summary>MainForm.    </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            _mainForm = Value
        End Set
    End Property

#End Region

#Region " Form "

    ''' <summary>
    ''' The order matters: the trees are set up, then the policy tree is filled, then the editor is
    ''' created and placed in Panel2.
    ''' </summary>
    Private Sub PolicyLogForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The title is built from Terminology.Policy, so it follows the word the manual uses
            ' for a policy.
            Me.Text = Terminology.Policy & " Log"
            Me.TabPage1.BackColor = Color.FromArgb(191, 219, 255)

            ' Setup the PolicyTree
            TreeControl1.BorderStyle = 0
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere
            TreeControl1.IgnoreEnsureDisplayedH = True

            ' Setup the LogControl
            TreeControl2.BorderStyle = 0
            TreeControl2.AutoEdit = False
            TreeControl2.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere

            PopulateTreeControl1()

            _tern1 = New SubSystems.TE.Tern

            ' MainForm's TernWin sets up the new editor before it is switched to read-only and
            ' placed in the panel.
            _mainForm.TernWin.InitTern3(_tern1)

            _tern1.ReadOnlyMode = True
            ' Read-only mode plus this menu leaves Copy as the only right-click action on the
            ' shown text.
            _tern1.ContextMenuStrip = ContextMenuStrip1
            Panel2.Controls.Add(_tern1)
            ' The version tree stays hidden until a policy that has a log is selected.
            SplitContainer2.Panel2Collapsed = True


        Catch ex As Exception
            ' Errors are shown in a message box instead of being rethrown, so the form still
            ' opens.
            MessageBox.Show(ex.Message, "Error in PolicyLogForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary> Populate the PolicyTree
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateTreeControl1()
        _mainForm.PolicyTree.RefreshPolicyTree(TreeControl1)
        ' PolicyLog marks the nodes that have a log, so this must run after the tree is built.
        PolicyLog.UpdateTreeNodesWithLog(_mainForm.PMFile.DatabaseGuid, TreeControl1, _mainForm.ImagList1)

        ' AutoCollapse is turned off so that ExpandAll leaves every level open.
        TreeControl1.AutoCollapse = False
        TreeControl1.ExpandAll()
    End Sub

#End Region

#Region " TreeControl1, TreeControl2 "

    ''' <summary> Bring up LogTreeControl
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect

        Try

            ' Cleared first so the previous version's text is not left showing under a newly
            ' chosen policy.
            _tern1.Data = String.Empty

            ' Each policy node's Tag must be a TNodeLog; any other tag, or no selection, throws
            ' and is reported below.
            Dim tNodeLog = CType(TreeControl1.SelectedNode.Tag, PolicyLog.TNodeLog)
            Dim treeNodeInfo = tNodeLog.TreeNodeInfo

            If tNodeLog.LogExists Then
                SplitContainer2.Panel2Collapsed = False
                ' Fills TreeControl2 with this policy's versions, using its PolicyTreeID and the
                ' node's text.
                PolicyLog.RefreshLogTreeControl(_mainForm.PMFile.DatabaseGuid, treeNodeInfo.PolicyTreeID, TreeControl1.SelectedNode.Text, TreeControl2)
            Else
                SplitContainer2.Panel2Collapsed = True
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterSelect", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary> Bring up a specific Version
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TreeControl2_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterSelect
        Try
            ' A version node's Tag holds a file path. A node with no tag, or with a path to a
            ' missing file, clears the editor instead.
            If Not TreeControl2.SelectedNode.Tag Is Nothing Then
                Dim strFile As String = TreeControl2.SelectedNode.Tag.ToString()
                If File.Exists(strFile) Then
                    _tern1.ReadTerFile(strFile)
                Else
                    _tern1.Data = String.Empty
                End If
            Else
                _tern1.Data = String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl2_AfterSelect", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region


#Region " Control Buttons "

    ''' <summary> Close PolicyLogForm via closeButton
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Me.Close()
    End Sub


#End Region

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripMenuItem1.Click
        ' Both Copy items share this handler. The code number goes to the editor unchanged, and
        ' Refresh repaints it.
        _tern1.TerCommand(629)
        _tern1.Refresh()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        _tern1.TerCommand(625)
        _tern1.Refresh()
    End Sub
End Class
