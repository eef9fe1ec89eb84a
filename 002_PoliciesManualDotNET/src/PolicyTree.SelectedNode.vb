Option Strict Off
Option Explicit On
Imports Policies_Manual_DotNET.Module1
Imports SubSystems.TE
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports WindowsApplication1.My.Resources.Resources
Imports Microsoft.Office.Interop.Word
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Net.Mail
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Imports TER

Partial Public Class PolicyTree
#Region " Variable declaration "

#End Region

#Region " Load Policy Tree "

#End Region

#Region " TreeControl1 subs "

#Region " Tree View subs "

    ''' <summary>
    ''' Reads the node's own row and returns its Depth for a Policy, so the new item is a sibling,
    ''' or Depth + 1 for a Handbook or Group, so it is a child; a Group at depth 2 gives 3, a Policy
    ''' at depth 2 gives 2.
    ''' </summary>
    Private Function GetNextDepth(ByVal treeNodeInfo As TNodeInfo) As Integer
        Dim dr As DataRow
        Dim dt As DataTable
        Dim strSql As String = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & treeNodeInfo.PolicyTreeID

        dt = _mainForm.PMFile.Database.ExecuteReader(strSql)
        ' An id with no stored row makes Rows(0) throw, and this function does not catch it.
        dr = dt.Rows(0)

        ' NodeType is a string, so it is matched against the enum member's name text, with case
        ' counting.
        If String.Compare(treeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)) = 0 Then
            Return dr("Depth")
        Else
            Return dr("Depth") + 1
        End If
    End Function

    ''' <summary>
    ''' Chooses the parent by the same rule as GetPNodeID and returns one past the largest NodeOrder
    ''' among that parent's children; children ordered 1, 2 and 5 give 6.
    ''' </summary>
    Private Function GetNextNodeOrder(ByVal treeNodeInfo As TNodeInfo) As Integer
        Dim dr As DataRow
        Dim dt As DataTable
        Dim intPNodeID As Integer
        Dim strSql As String

        If String.Compare(treeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)) = 0 Then
            strSql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & treeNodeInfo.PolicyTreeID
            dt = _mainForm.PMFile.Database.ExecuteReader(strSql)
            dr = dt.Rows(0)

            ' For a Policy the new item joins the Policy's own siblings, so their shared parent is
            ' used.
            intPNodeID = dr("PNodeID")
        Else
            intPNodeID = treeNodeInfo.PolicyTreeID
        End If

        ' Sorting ascending puts the largest NodeOrder in the last row, which is the one read
        ' below.
        strSql = "SELECT * FROM PolicyTree WHERE PNodeID = " & intPNodeID & " ORDER BY NodeOrder ASC"
        dt = _mainForm.PMFile.Database.ExecuteReader(strSql)
        If dt.Rows.Count > 0 Then
            dr = dt.Rows(dt.Rows.Count - 1)
            Return dr("NodeOrder") + 1
        End If

        ' A parent with no children yet starts numbering at 1.
        Return (1)
    End Function

    ''' <summary>
    ''' Parent id for a new item: the Policy's own PNodeID read from its row, or the Handbook or
    ''' Group's own id, which needs no lookup.
    ''' </summary>
    Private Function GetPNodeID(ByVal treeNodeInfo As TNodeInfo) As Integer
        If String.Compare(treeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)) = 0 Then
            Dim dr As DataRow
            Dim dt As DataTable
            Dim strSql As String = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & treeNodeInfo.PolicyTreeID

            dt = _mainForm.PMFile.Database.ExecuteReader(strSql)
            dr = dt.Rows(0)

            Return dr("PNodeID")
        Else
            Return treeNodeInfo.PolicyTreeID
        End If
    End Function

    ''' <summary>
    ''' Writes the trimmed label as PolicyName of the selected node's row, and does nothing when no
    ''' node is selected. Single quotes are doubled so the name stays inside the SQL literal, for
    ''' example Staff's Guide becomes 'Staff''s Guide'. Only the stored name changes here; errors
    ''' are shown in a message box and not rethrown.
    ''' </summary>
    Public Sub UpdateSelectedTreeNodeText(ByVal label As String)
        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                Dim treeNodeInfo As TNodeInfo = _mainForm.TreeControl1.SelectedNode.Tag
                Dim strSql As String = "UPDATE PolicyTree SET PolicyName = '" & label.Trim.Replace("'", "''") & "' WHERE PolicyTreeID = " & treeNodeInfo.PolicyTreeID

                _mainForm.PMFile.Database.ExecuteNonQuery(strSql)
            End If
        Catch excp As Exception
            MessageBox.Show(excp.Message, "Error in UpdateSelectedTreeNodeText", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Sub OpenSelectedTreeNode(Optional ByVal isFromStyleListComboBox As Boolean = False)
        Try
            If _mainForm.TreeControl1.SelectedNode IsNot Nothing Then
                Dim treeNodeInfo As TNodeInfo = _mainForm.TreeControl1.SelectedNode.Tag

                ' Adjust the Policy menus
                AdjustPolicyMenus(treeNodeInfo)

                ' The menus are already refreshed at this point, so reselecting the open node
                ' still updates them but skips the save and reload below.
                If _curTreeNodeInfo.PolicyTreeID = treeNodeInfo.PolicyTreeID Then
                    Exit Sub
                End If

                ' Hides row 2 of the layout panel and Panel5, and resets the page style, before
                ' leaving the old node.
                _mainForm.TableLayoutPanel1.RowStyles(2).Height = 0
                _mainForm.Panel5.Visible = False
                _selectedPageStyleId = PageStyle.DefaultStyleId
                ' Runs while _curTreeNodeInfo and _curTreeNode still refer to the node being left;
                ' they are replaced only after this call.
                SaveCurrentTreeNode(False, Nothing)

                _curTreeNodeInfo = treeNodeInfo
                _curTreeNode = _mainForm.TreeControl1.SelectedNode
                ' The body-text-style flag starts cleared for the newly opened node.
                PolicyBodyTextStyleModified = False

                ' The tab title follows the selected node's text.
                _mainForm.TabControl2.SelectedTab.Title = _mainForm.TreeControl1.SelectedNode.Text

                ' Call those open policy tree node codes
                Select Case treeNodeInfo.NodeType
                    ' Node types are matched by name text; a NodeType matching none of the three
                    ' opens nothing, although the current node has already been switched above.
                    Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Handbook)
                        OpenHandBook()
                    Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Group)
                        OpenHeading()

                    Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)
                        OpenPolicy(treeNodeInfo.PolicyTreeID)
                End Select
            End If
        Catch excp As Exception
            MessageBox.Show(excp.Message, "Error in OpenSelectedTreeNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Each command exists as three menu items, and all three are always set alike. Handbook allows
    ''' only adding a heading, plus paste as a child. Group allows everything except deleting a
    ''' policy and resetting. Policy allows everything except deleting a heading and pasting as a
    ''' child. The rename caption uses Terminology.Heading for Handbook and Group and
    ''' Terminology.Policy for Policy. A NodeType matching no case leaves every menu as it was.
    ''' </summary>
    Private Sub AdjustPolicyMenus(ByVal treeNodeInfo As TNodeInfo)
        Select Case treeNodeInfo.NodeType
            Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Handbook)
                _mainForm.AddNewPolicyToolStripMenuItem.Enabled = False
                _mainForm.AddNewPolicyToolStripMenuItem1.Enabled = False
                _mainForm.AddNewPolicyToolStripMenuItem2.Enabled = False
                _mainForm.AddNewHeadingToolStripMenuItem.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem1.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem2.Enabled = True
                _mainForm.DeleteThePolicyToolStripMenuItem.Enabled = False
                _mainForm.DeleteThePolicyToolStripMenuItem1.Enabled = False
                _mainForm.DeleteThePolicyToolStripMenuItem2.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem1.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem2.Enabled = False
                _mainForm.MoveUpToolStripMenuItem.Enabled = False
                _mainForm.MoveUpToolStripMenuItem1.Enabled = False
                _mainForm.MoveUpToolStripMenuItem2.Enabled = False
                _mainForm.MoveDownToolStripMenuItem.Enabled = False
                _mainForm.MoveDownToolStripMenuItem1.Enabled = False
                _mainForm.MoveDownToolStripMenuItem2.Enabled = False
                _mainForm.RenameTheNodeToolStripMenuItem.Text = "Rename the " & Terminology.Heading
                _mainForm.RenameThePolicyToolStripMenuItem.Text = "Rename the " & Terminology.Heading
                _mainForm.RenameThePolicyToolStripMenuItem1.Text = "Rename the " & Terminology.Heading
                _mainForm.CutNodeToolStripMenuItem.Enabled = False
                _mainForm.CutToolStripMenuItem1.Enabled = False
                _mainForm.CutToolStripMenuItem2.Enabled = False

                ' A positive CutTreeNodeId means a node is held for pasting; under a Handbook only
                ' the As child position is offered.
                If CutTreeNodeId > 0 Then
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = True
                    _mainForm.PasteToolStripMenuItem1.Enabled = True
                    _mainForm.PasteToolStripMenuItem2.Enabled = True

                    _mainForm.BeforeToolStripMenuItem.Enabled = False
                    _mainForm.BeforeToolStripMenuItem1.Enabled = False
                    _mainForm.BeforeToolStripMenuItem2.Enabled = False
                    _mainForm.AfterToolStripMenuItem.Enabled = False
                    _mainForm.AfterToolStripMenuItem1.Enabled = False
                    _mainForm.AfterToolStripMenuItem2.Enabled = False
                    _mainForm.AsChildToolStripMenuItem.Enabled = True
                    _mainForm.AsChildToolStripMenuItem1.Enabled = True
                    _mainForm.AsChildToolStripMenuItem2.Enabled = True
                Else
                    ' With nothing held, only Paste is turned off; the Before, After and As child
                    ' items keep whatever state they had.
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = False
                    _mainForm.PasteToolStripMenuItem1.Enabled = False
                    _mainForm.PasteToolStripMenuItem2.Enabled = False
                End If

                _mainForm.ResetThePolicyToolStripMenuItem.Enabled = False
                _mainForm.ResetThePolicyToolStripMenuItem1.Enabled = False
                _mainForm.ResetThePolicyToolStripMenuItem2.Enabled = False

            Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Group)
                _mainForm.AddNewPolicyToolStripMenuItem.Enabled = True
                _mainForm.AddNewPolicyToolStripMenuItem1.Enabled = True
                _mainForm.AddNewPolicyToolStripMenuItem2.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem1.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem2.Enabled = True
                _mainForm.DeleteThePolicyToolStripMenuItem.Enabled = False
                _mainForm.DeleteThePolicyToolStripMenuItem1.Enabled = False
                _mainForm.DeleteThePolicyToolStripMenuItem2.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem.Enabled = True
                _mainForm.DeleteTheHeadingToolStripMenuItem1.Enabled = True
                _mainForm.DeleteTheHeadingToolStripMenuItem2.Enabled = True
                _mainForm.MoveUpToolStripMenuItem.Enabled = True
                _mainForm.MoveUpToolStripMenuItem1.Enabled = True
                _mainForm.MoveUpToolStripMenuItem2.Enabled = True
                _mainForm.MoveDownToolStripMenuItem.Enabled = True
                _mainForm.MoveDownToolStripMenuItem1.Enabled = True
                _mainForm.MoveDownToolStripMenuItem2.Enabled = True
                _mainForm.RenameTheNodeToolStripMenuItem.Text = "Rename the " & Terminology.Heading
                _mainForm.RenameThePolicyToolStripMenuItem.Text = "Rename the " & Terminology.Heading
                _mainForm.RenameThePolicyToolStripMenuItem1.Text = "Rename the " & Terminology.Heading
                _mainForm.CutNodeToolStripMenuItem.Enabled = True
                _mainForm.CutToolStripMenuItem1.Enabled = True
                _mainForm.CutToolStripMenuItem2.Enabled = True

                ' Under a Group a held node can go before, after or inside it.
                If CutTreeNodeId > 0 Then
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = True
                    _mainForm.PasteToolStripMenuItem1.Enabled = True
                    _mainForm.PasteToolStripMenuItem2.Enabled = True

                    _mainForm.BeforeToolStripMenuItem.Enabled = True
                    _mainForm.BeforeToolStripMenuItem1.Enabled = True
                    _mainForm.BeforeToolStripMenuItem2.Enabled = True
                    _mainForm.AfterToolStripMenuItem.Enabled = True
                    _mainForm.AfterToolStripMenuItem1.Enabled = True
                    _mainForm.AfterToolStripMenuItem2.Enabled = True
                    _mainForm.AsChildToolStripMenuItem.Enabled = True
                    _mainForm.AsChildToolStripMenuItem1.Enabled = True
                    _mainForm.AsChildToolStripMenuItem2.Enabled = True
                Else
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = False
                    _mainForm.PasteToolStripMenuItem1.Enabled = False
                    _mainForm.PasteToolStripMenuItem2.Enabled = False
                End If

                _mainForm.ResetThePolicyToolStripMenuItem.Enabled = False
                _mainForm.ResetThePolicyToolStripMenuItem1.Enabled = False
                _mainForm.ResetThePolicyToolStripMenuItem2.Enabled = False

            Case System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)
                _mainForm.AddNewPolicyToolStripMenuItem.Enabled = True
                _mainForm.AddNewPolicyToolStripMenuItem1.Enabled = True
                _mainForm.AddNewPolicyToolStripMenuItem2.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem1.Enabled = True
                _mainForm.AddNewHeadingToolStripMenuItem2.Enabled = True
                _mainForm.DeleteThePolicyToolStripMenuItem.Enabled = True
                _mainForm.DeleteThePolicyToolStripMenuItem1.Enabled = True
                _mainForm.DeleteThePolicyToolStripMenuItem2.Enabled = True
                _mainForm.DeleteTheHeadingToolStripMenuItem.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem1.Enabled = False
                _mainForm.DeleteTheHeadingToolStripMenuItem2.Enabled = False
                _mainForm.MoveUpToolStripMenuItem.Enabled = True
                _mainForm.MoveUpToolStripMenuItem1.Enabled = True
                _mainForm.MoveUpToolStripMenuItem2.Enabled = True
                _mainForm.MoveDownToolStripMenuItem.Enabled = True
                _mainForm.MoveDownToolStripMenuItem1.Enabled = True
                _mainForm.MoveDownToolStripMenuItem2.Enabled = True
                _mainForm.RenameTheNodeToolStripMenuItem.Text = "Rename the " & Terminology.Policy
                _mainForm.RenameThePolicyToolStripMenuItem.Text = "Rename the " & Terminology.Policy
                _mainForm.RenameThePolicyToolStripMenuItem1.Text = "Rename the " & Terminology.Policy
                _mainForm.CutNodeToolStripMenuItem.Enabled = True
                _mainForm.CutToolStripMenuItem1.Enabled = True
                _mainForm.CutToolStripMenuItem2.Enabled = True

                ' A Policy takes no children, so a held node can go only before or after it.
                If CutTreeNodeId > 0 Then
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = True
                    _mainForm.PasteToolStripMenuItem1.Enabled = True
                    _mainForm.PasteToolStripMenuItem2.Enabled = True

                    _mainForm.BeforeToolStripMenuItem.Enabled = True
                    _mainForm.BeforeToolStripMenuItem1.Enabled = True
                    _mainForm.BeforeToolStripMenuItem2.Enabled = True
                    _mainForm.AfterToolStripMenuItem.Enabled = True
                    _mainForm.AfterToolStripMenuItem1.Enabled = True
                    _mainForm.AfterToolStripMenuItem2.Enabled = True
                    _mainForm.AsChildToolStripMenuItem.Enabled = False
                    _mainForm.AsChildToolStripMenuItem1.Enabled = False
                    _mainForm.AsChildToolStripMenuItem2.Enabled = False
                Else
                    _mainForm.PasteNodeToolStripMenuItem.Enabled = False
                    _mainForm.PasteToolStripMenuItem1.Enabled = False
                    _mainForm.PasteToolStripMenuItem2.Enabled = False
                End If

                ' Reset is enabled for Policy nodes only; the other two cases turn it off.
                _mainForm.ResetThePolicyToolStripMenuItem.Enabled = True
                _mainForm.ResetThePolicyToolStripMenuItem1.Enabled = True
                _mainForm.ResetThePolicyToolStripMenuItem2.Enabled = True
        End Select

    End Sub

#End Region

#Region " Policy subs "

    ''' <summary>
    ''' Clears the given editor and sets it to read-only, Arial at 11 points and the shared margins.
    ''' It then loads the policy's joined row into _policyDataRow, lets OpenPolicyMajorFields fill
    ''' the editor, and positions at page 0. If no row comes back, the editor is left blank. Errors
    ''' are shown in a message box and not rethrown.
    ''' </summary>
    Public Sub PreviewPolicyInManageEmail(ByVal policyTreeID As Integer, ByVal tern1 As Tern)
        Dim strSql As String
        Dim dt As DataTable
        Try
            ' The editor is emptied before the query, so a policy that is not found leaves a blank
            ' preview rather than the previous one.
            tern1.ReadOnlyMode = True
            tern1.Data = String.Empty
            tern1.SetTerFont("Arial", True)
            tern1.SetTerPointSize(11, True)
            _mainForm.TernWin.SetMarginsOfAllSections(tern1)

            ' The INNER JOIN returns nothing for a policy that has no PolicyText row, which is
            ' then treated like an unknown id.
            strSql = "SELECT PolicyTree.PolicyNo AS PolicyNo, PolicyTree.PolicyName AS PolicyName, " & _
                     "PolicyTree.CreatedDate AS CreatedDate, PolicyTree.ModifiedDate AS ModifiedDate, " & _
                     "PolicyTree.ApprovedBy AS ApprovedBy, PolicyTree.CreatedBy AS CreatedBy, " & _
                     "PolicyTree.ModifiedBy AS ModifiedBy, PolicyTree.StatusID AS StatusID, " & _
                     "PolicyText.Description AS Description, PolicyText.Purpose AS Purpose, " & _
                     "PolicyText.Scope AS Scope, PolicyText.Document AS Document, " & _
                     "PolicyText.BodyTextStyleModified AS BodyTextStyleModified " & _
                     "FROM PolicyTree INNER JOIN PolicyText " & _
                     "ON PolicyTree.PolicyTreeID = PolicyText.PolicyTreeID " & _
                     "WHERE PolicyTree.PolicyTreeID = " & policyTreeID

            dt = _mainForm.PMFile.Database.ExecuteReader(strSql)
            If dt.Rows.Count > 0 Then
                _policyDataRow = dt.Rows(0)

                ' _policyDataRow must already hold this policy's row before this call, which is
                ' why it is assigned first.
                OpenPolicyMajorFields(tern1)

                tern1.TerPosPage(0)
                tern1.Focus()
            End If

        Catch excp As Exception
            System.Windows.Forms.MessageBox.Show(excp.Message, "Error in PreviewPolicyInManageEmail", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Public Sub UpdatePolicyVersionTextBoxAndModifiedDateTextBox(ByVal policyTreeID As Integer)
        Dim strSql As String
        Dim dt As DataTable

        strSql = "SELECT * FROM PolicyTree WHERE PolicyTreeID = " & policyTreeID
        dt = _mainForm.PMFile.Database.ExecuteReader(strSql)

        If dt.Rows.Count > 0 Then
            ' UpdateVersionFields fills the four version parts from the row before they are read
            ' below.
            _curPolicyVersion.UpdateVersionFields(dt.Rows(0))

            _mainForm.policyVersionTextBox.Text = _curPolicyVersion.PolicyMajor.ToString & _
                                                    "." & _
                                                    _curPolicyVersion.PolicyMinor.ToString & _
                                                    "." & _
                                                    _curPolicyVersion.PolicyBuild.ToString & _
                                                    "." & _
                                                    _curPolicyVersion.PolicyRevision.ToString

            ' Refresh repaints the box at once instead of waiting for the next paint message.
            _mainForm.policyVersionTextBox.Refresh()

            ' A null ModifiedDate gives Nothing, which leaves the box empty; otherwise, with
            ' Option Strict Off, the date is converted to text using the current culture.
            _mainForm.modifiedDateTextBox.Text = IIf(IsDBNull(dt.Rows(0)("ModifiedDate")), Nothing, dt.Rows(0)("ModifiedDate"))
            _mainForm.modifiedDateTextBox.Refresh()
        End If
    End Sub

#End Region

#End Region

End Class
