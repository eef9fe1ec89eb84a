Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Web.Mail
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Policies_Manual_DotNET.SubSystems
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Drawing.Printing.PrinterSettings
Imports System.Windows.Forms.RichTextBox
Imports System.Drawing.Text
Partial Public Class PolicyTree

    ''' <summary>
    ''' Writes the policy into the editor at its current cursor. When Description, Purpose and Scope
    ''' all have values, it writes four headings (Description, Purpose, Scope, Procedure), each
    ''' followed by its stored RTF body; otherwise it writes only the Document body. It then applies
    ''' styles, merges fields, sets read-only mode and clears the modified flag. When no editor is
    ''' passed, it uses the main form's editor.
    ''' </summary>
    Public Sub OpenPolicyMajorFields(Optional ByVal tern1 As SubSystems.TE.Tern = Nothing)
        Try
            Dim IsNotDBNull As Boolean = False
            ' selLineNo1/selVPos1 mark where a heading starts, and selLineNo2/selVPos2 mark where
            ' its body starts; selLineNo1Vert/selCursorPosVert (declared below) mark where that
            ' body ends.
            Dim selLineNo1, selLineNo2 As Integer, _
                selVPos1, selVPos2 As Integer
            Dim cbuf As String, rc() As Integer, linePointer As Integer, _
                selLineNo1Vert As Integer, selCursorPosVert As Integer, _
                lineNo As Integer

            If tern1 Is Nothing Then
                _tern1 = _mainForm.Tern1
            Else
                _tern1 = tern1
            End If

            ' Or evaluates all three columns. The flag becomes True if any one of them is DBNull,
            ' and that True value skips every heading.
            If IsDBNull(_policyDataRow.Item("Description")) Or _
               IsDBNull(_policyDataRow.Item("Purpose")) Or _
               IsDBNull(_policyDataRow.Item("Scope")) Then
                IsNotDBNull = True
            End If

            If IsNotDBNull = False Then
                ' Runs once, before any heading is inserted, using this policy's page style; the
                ' headings below then take ProtectedFieldStyleId.
                _mainForm.TernWin.EditProtectedFieldStyle(_selectedPageStyleId, _tern1)

                'insert 'Description' heading
                _tern1.GetTerCursorPos(selLineNo1, selVPos1)
                _tern1.InsertTerText(Terminology.Description, True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                _tern1.GetTerCursorPos(selLineNo2, selVPos2)
                _tern1.InsertRtfBuf(IIf(IsDBNull(_policyDataRow.Item("Description")), "", _
                        _policyDataRow.Item("Description")).ToString, -1, -1, True)
                ' Records the end of the inserted body before the cursor moves, so the body range
                ' can be selected for restyling later.
                _tern1.GetTerCursorPos(selLineNo1Vert, selCursorPosVert)
                _tern1.SetTerCursorPos(-1, 0, True)
                _tern1.GetTerCursorPos(lineNo, linePointer)
                ' Reads back the last line's text into cbuf. Writing one line break always, plus a
                ' second one only when that line holds more than one character, keeps a gap before
                ' the next heading.
                _tern1.TerGetLine(lineNo, cbuf, rc)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                If cbuf.Length > 1 Then
                    _tern1.InsertTerText(vbCrLf & Chr(0), True)
                End If
                ' Moves back to the heading's start so that only the heading paragraph receives
                ' the protected field style.
                _tern1.SetTerCursorPos(selLineNo1, selVPos1, True)
                _tern1.TerSelectParaStyle(_mainForm.TernWin.ProtectedFieldStyleId, True) 'set the style for the 'major field" name
                ' If the row's flag is False, the body range from just after the heading to the
                ' recorded end is given the page's Policy/BodyText style. If the flag is True, the
                ' body keeps the formatting stored in its RTF.
                If Not _policyDataRow.Item("BodyTextStyleModified") Then
                    _tern1.SelectTerText(selLineNo2, selVPos2, selLineNo1Vert, selCursorPosVert, True)
                    PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Policy", "BodyText", False)
                    _tern1.DeselectTerText(True)
                End If

                'insert 'Purpose' heading
                _tern1.SetTerCursorPos(-1, 0, True)
                ' Purpose follows the same steps as Description: heading, break, RTF body,
                ' trailing breaks, heading style, then optional body restyle.
                _tern1.GetTerCursorPos(selLineNo1, selVPos1)
                _tern1.InsertTerText(Terminology.Purpose, True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                _tern1.GetTerCursorPos(selLineNo2, selVPos2)
                _tern1.InsertRtfBuf(IIf(IsDBNull(_policyDataRow.Item("Purpose")), "", _
                        _policyDataRow.Item("Purpose")).ToString, -1, -1, True)
                _tern1.GetTerCursorPos(selLineNo1Vert, selCursorPosVert)
                _tern1.SetTerCursorPos(-1, 0, True)
                _tern1.GetTerCursorPos(lineNo, linePointer)
                _tern1.TerGetLine(lineNo, cbuf, rc)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                If cbuf.Length > 1 Then
                    _tern1.InsertTerText(vbCrLf & Chr(0), True)
                End If
                _tern1.SetTerCursorPos(selLineNo1, selVPos1, True)
                _tern1.TerSelectParaStyle(_mainForm.TernWin.ProtectedFieldStyleId, True) 'set the style for the 'major field" name
                If Not _policyDataRow.Item("BodyTextStyleModified") Then
                    _tern1.SelectTerText(selLineNo2, selVPos2, selLineNo1Vert, selCursorPosVert, True)
                    PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Policy", "BodyText", False)
                    _tern1.DeselectTerText(True)
                End If

                'insert 'Scope' heading
                _tern1.SetTerCursorPos(-1, 0, True)
                ' Scope follows the same steps as Description, starting at the cursor position set
                ' just above.
                _tern1.GetTerCursorPos(selLineNo1, selVPos1)
                _tern1.InsertTerText(Terminology.Scope, True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                _tern1.GetTerCursorPos(selLineNo2, selVPos2)
                _tern1.InsertRtfBuf(IIf(IsDBNull(_policyDataRow.Item("Scope")), "", _
                        _policyDataRow.Item("Scope")).ToString, -1, -1, True)
                _tern1.GetTerCursorPos(selLineNo1Vert, selCursorPosVert)
                _tern1.SetTerCursorPos(-1, 0, True)
                _tern1.GetTerCursorPos(lineNo, linePointer)
                _tern1.TerGetLine(lineNo, cbuf, rc)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
                If cbuf.Length > 1 Then
                    _tern1.InsertTerText(vbCrLf & Chr(0), True)
                End If
                _tern1.SetTerCursorPos(selLineNo1, selVPos1, True)
                _tern1.TerSelectParaStyle(_mainForm.TernWin.ProtectedFieldStyleId, True) 'set the style for the 'major field" name
                If Not _policyDataRow.Item("BodyTextStyleModified") Then
                    _tern1.SelectTerText(selLineNo2, selVPos2, selLineNo1Vert, selCursorPosVert, True)
                    PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Policy", "BodyText", False)
                    _tern1.DeselectTerText(True)
                End If

                'insert 'Procedure' heading
                _tern1.SetTerCursorPos(-1, 0, True)
                ' Only the Procedure heading line is written here; its body is the Document column
                ' inserted below, so its styling is done after the If.
                _tern1.GetTerCursorPos(selLineNo1, selVPos1)
                _tern1.InsertTerText(Terminology.Procedure, True)
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
            End If

            ' The Document body is always inserted. When any of the three fields is null, it is
            ' the only content this method adds.
            _tern1.GetTerCursorPos(selLineNo2, selVPos2)
            _tern1.InsertRtfBuf(IIf(IsDBNull(_policyDataRow.Item("Document")), "", _
                                        _policyDataRow.Item("Document")).ToString, _
                                        -1, -1, True)

            _tern1.GetTerCursorPos(selLineNo1Vert, selCursorPosVert)
            _tern1.SetTerCursorPos(-1, 0, True)
            _tern1.GetTerCursorPos(lineNo, linePointer)
            _tern1.TerGetLine(lineNo, cbuf, rc)
            _tern1.InsertTerText(vbCrLf & Chr(0), True)
            If cbuf.Length > 1 Then
                _tern1.InsertTerText(vbCrLf & Chr(0), True)
            End If

            ' The Procedure heading style is applied only when that heading was inserted;
            ' otherwise selLineNo1/selVPos1 were never set in this call.
            If Not IsNotDBNull Then
                _tern1.SetTerCursorPos(selLineNo1, selVPos1, True)
                _tern1.TerSelectParaStyle(_mainForm.TernWin.ProtectedFieldStyleId, True) 'set the style for the 'major field" name
                If Not _policyDataRow.Item("BodyTextStyleModified") Then
                    _tern1.SelectTerText(selLineNo2, selVPos2, selLineNo1Vert, selCursorPosVert, True)
                    PageStyle.ApplyStyleToTextArea(_tern1, _selectedPageStyleId, "Policy", "BodyText", False)
                    _tern1.DeselectTerText(True)
                End If
            End If

            _tern1.SetTerCursorPos(-1, 0, True)
            ' Merge fields are filled with data unless author mode is checked, so authors see the
            ' raw fields.
            If _mainForm.authorModeToolStripButton.CheckState <> Windows.Forms.CheckState.Checked Then
                _tern1.TerMergeFields("MergeFields", "MergeData", True)
            End If
            _tern1.DeselectTerText(True)

            'setup read-only mode for page
            If _mainForm.statusComboBox.SelectedIndex = 0 Then
                ' Status index 0 is stored as StatusID 1 by SaveHeadingInfo (index + 1). A policy
                ' in that status opens read-only with a gray background.
                _tern1.ReadOnlyMode = True
                _tern1.BackColor = Drawing.Color.LightGray
            End If

            ' Clears the modified flag so that text inserted while loading does not count as a
            ' user edit. SaveCurrentTreeNode checks this flag on _mainForm.Tern1.
            _tern1.TerSetModify(False)

            'Try to make a policy master log entry
            Dim version As String
            version = _curPolicyVersion.PolicyMajor.ToString & "." & _
                      _curPolicyVersion.PolicyMinor.ToString & "." & _
                      _curPolicyVersion.PolicyBuild.ToString & "." & _
                      _curPolicyVersion.PolicyRevision.ToString
            ' The log call runs on every open while the version is 1.0.0.0.
            If String.Compare(version, "1.0.0.0", True) = 0 Then
                ' creating policy log in MasterLog.
                PolicyLog.CreatePolicyLog(_mainForm.PMFile.DatabaseGuid, _
                    _curTreeNodeInfo.PolicyTreeID, version, _tern1)
            End If

        Catch ex As Exception
            ' Any exception ends loading at that point, so the read-only setup and
            ' TerSetModify(False) may not run.
            MessageBox.Show(ex.Message, "Error in OpenPolicyMajorFields", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current policy node and returns True when anything was saved. isFromMenu saves
    ''' without a yes/no prompt. A call with e Nothing asks Yes/No. A call with form-closing args
    ''' asks Yes/No/Cancel, and Cancel also cancels the close.
    ''' </summary>
    Public Function SaveCurrentTreeNode(Optional ByVal isFromMenu As Boolean = False, Optional ByVal e As FormClosingEventArgs = Nothing) As Boolean
        Dim wasBodyTextUpdated As Boolean = False, headingSaved As Boolean = False

        Try
            ' Saving applies only to real policy nodes: a nonzero ID whose NodeType string equals
            ' the enum name "Policy". For any other node the function returns wasBodyTextUpdated,
            ' which is still False at that point.
            If _curTreeNodeInfo.PolicyTreeID <> 0 AndAlso _curTreeNodeInfo.NodeType = [Enum].GetName(GetType(Module1.EnumNodeType), Module1.EnumNodeType.Policy) Then


                If _mainForm.Tern1.TerIsModified Then
                    wasBodyTextUpdated = True

                    If isFromMenu Then
                        ' With version mode on, a warning form replaces the plain prompt, and its
                        ' check box value is passed to SavePolicyInfo.
                        If PolicyVersion.ModeOn Then
                            Dim SaveWarningForm As New SavePolicyWarningForm(_mainForm.ProdTitle, False)
                            If SaveWarningForm.ShowDialog() = DialogResult.Yes Then
                                SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, SaveWarningForm.CheckBox1.Checked)
                                headingSaved = True
                            End If
                        Else
                            Me.SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, False)
                            headingSaved = True
                        End If
                    Else
                        If e Is Nothing Then
                            If PolicyVersion.ModeOn Then
                                Dim SaveWarningForm As New SavePolicyWarningForm(_mainForm.ProdTitle, False)
                                If SaveWarningForm.ShowDialog() = DialogResult.Yes Then
                                    SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, SaveWarningForm.CheckBox1.Checked)
                                    headingSaved = True
                                End If
                            Else
                                If MessageBox.Show("Would you like to save these changes?", _mainForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    Me.SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, False)
                                    headingSaved = True
                                End If
                            End If
                        Else
                            If PolicyVersion.ModeOn Then
                                Dim SaveWarningForm As New SavePolicyWarningForm(_mainForm.ProdTitle, True)
                                Dim dr As DialogResult = SaveWarningForm.ShowDialog()
                                If dr = DialogResult.Yes Then
                                    SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, SaveWarningForm.CheckBox1.Checked)
                                    headingSaved = True
                                ElseIf dr = DialogResult.Cancel Then
                                    ' Cancel stops the form from closing. Return Nothing gives
                                    ' False for a Boolean, and SaveHeadingInfo is skipped.
                                    e.Cancel = True
                                    Return Nothing
                                End If
                            Else
                                Dim result As DialogResult = MessageBox.Show("Would you like to save these changes?", _mainForm.ProdTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                If result = DialogResult.Yes Then
                                    Me.SavePolicyInfo(_curTreeNodeInfo.PolicyTreeID, False)
                                    headingSaved = True
                                ElseIf result = DialogResult.Cancel Then
                                    e.Cancel = True
                                    Return Nothing
                                End If
                            End If
                        End If
                    End If
                End If


                ' SaveHeadingInfo runs even when the body was not modified, so heading-only edits
                ' are still saved. Passing headingSaved forces the heading UPDATE, and with it a
                ' new ModifiedDate, whenever the body was saved.
                SaveCurrentTreeNode = SaveHeadingInfo(_curTreeNodeInfo.PolicyTreeID, headingSaved) Or headingSaved
            Else
                SaveCurrentTreeNode = wasBodyTextUpdated
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveSelectedTreeNode", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' On an error, a message is shown and the function reports that nothing was saved.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the heading fields to the PolicyTree row when any field differs from the value kept
    ''' in its Tag, or when isBodyTextUpdated is True. It then always syncs the tag and
    ''' employee-group links. The return value reflects only the heading and body, not the link
    ''' tables.
    ''' </summary>
    Public Function SaveHeadingInfo(ByVal policyTreeID As Integer, ByVal isBodyTextUpdated As Boolean) As Boolean
        Dim strSql As String, isUpdated As Boolean = False, updateTreeNode As Boolean = False, _
            modifiedDate As String, status As Integer
        Try
            ' Each Tag holds the field's loaded value. The comparison is trimmed and
            ' case-insensitive, so "p-01 " against "P-01" counts as unchanged; a Nothing Tag never
            ' counts as a change.
            If Not _mainForm.policyNoTextBox.Tag Is Nothing AndAlso _
                                _mainForm.policyNoTextBox.Tag.ToString.ToUpper <> _mainForm.policyNoTextBox.Text.Trim.ToUpper Then
                isUpdated = True
            End If

            ' Only a change to the policy name also renames the tree node.
            If Not _mainForm.policyTextBox.Tag Is Nothing AndAlso _
                                _mainForm.policyTextBox.Tag.ToString.ToUpper <> _mainForm.policyTextBox.Text.Trim.ToUpper Then
                isUpdated = True
                updateTreeNode = True
            End If

            If Not _mainForm.approvedByTextBox.Tag Is Nothing AndAlso _
                                _mainForm.approvedByTextBox.Tag.ToString.ToUpper <> _mainForm.approvedByTextBox.Text.Trim.ToUpper Then
                isUpdated = True
            End If

            If Not _mainForm.createdByTextBox.Tag Is Nothing AndAlso _
                                _mainForm.createdByTextBox.Tag.ToString.ToUpper <> _mainForm.createdByTextBox.Text.Trim.ToUpper Then
                isUpdated = True
            End If

            If Not _mainForm.modifiedByTextBox.Tag Is Nothing AndAlso _
                                _mainForm.modifiedByTextBox.Tag.ToString.ToUpper <> _mainForm.modifiedByTextBox.Text.Trim.ToUpper Then
                isUpdated = True
            End If

            ' Tag holds the stored StatusID, which is one-based. For example, SelectedIndex 2
            ' matches a Tag of 3.
            If Not _mainForm.statusComboBox.Tag Is Nothing AndAlso _
                                _mainForm.statusComboBox.Tag <> _mainForm.statusComboBox.SelectedIndex + 1 Then
                isUpdated = True
            End If

            If isUpdated Or isBodyTextUpdated Then
                ' ModifiedDate is written as the current time formatted by Date.ToString.
                ' CreatedDate is also written, but a change to it alone does not trigger this
                ' UPDATE.
                modifiedDate = CType(DateAndTime.Now, Date).ToString
                status = _mainForm.statusComboBox.SelectedIndex + 1
                ' Single quotes in each value are doubled so the text stays inside its SQL string
                ' literal.
                strSql = "UPDATE PolicyTree SET " & _
                            "PolicyNo = '" & _mainForm.policyNoTextBox.Text.Trim.Replace("'", "''") & "', " & _
                            "PolicyName = '" & _mainForm.policyTextBox.Text.Trim.Replace("'", "''") & "', " & _
                            "CreatedDate = '" & _mainForm.createdDateTextBox.Text.Trim.Replace("'", "''") & "', " & _
                            "ModifiedDate = '" & modifiedDate.Replace("'", "''") & "', " & _
                            "ApprovedBy = '" & _mainForm.approvedByTextBox.Text.Trim.Replace("'", "''") & "', " & _
                            "CreatedBy = '" & _mainForm.createdByTextBox.Text.Trim.Replace("'", "''") & "', " & _
                            "ModifiedBy = '" & _mainForm.modifiedByTextBox.Text.Trim.Replace("'", "''") & "' ," & _
                            "StatusID = " & status & _
                        " WHERE PolicyTreeID = " & policyTreeID
                _mainForm.PMFile.Database.ExecuteNonQuery(strSql)

                If updateTreeNode AndAlso Not _curTreeNode Is Nothing Then
                    _curTreeNode.Text = _mainForm.policyTextBox.Text.Trim
                End If
            End If


            ' DirectCast requires each Tag to be an ArrayList or Nothing. Any other type throws,
            ' which leads to the error message and a False return.
            Call Me.UpdatePolicyTreeTagsTable(DirectCast(_mainForm.tagsTextBox.Tag, ArrayList), policyTreeID)
            Call Me.UpdatePolicyTreeEmployeeTreeTable(DirectCast(_mainForm.whomToApplyTextBox.Tag, ArrayList), policyTreeID)

            Return (isUpdated Or isBodyTextUpdated)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveHeadingInfo", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes the PolicyTreeEmployeeTree rows for this policy match the list. It deletes stored IDs
    ''' that are missing from the list and inserts list IDs that are not stored. For example, stored
    ''' {3,5} with list {5,7} deletes 3 and inserts 7. A Nothing list deletes every stored row. This
    ''' method has no handler of its own, so errors go to SaveHeadingInfo.
    ''' </summary>
    Private Sub UpdatePolicyTreeEmployeeTreeTable(ByVal whomToApplyArrayList As ArrayList, ByVal policyTreeID As Integer)
        Dim strSql As String = "SELECT * FROM PolicyTreeEmployeeTree WHERE "
        strSql &= "PolicyTreeID = " & policyTreeID
        ' Both passes compare against this single snapshot, taken before any delete. An ID that is
        ' not stored and appears twice in the list is therefore inserted twice.
        Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(strSql)
        Dim i, j, k, l As Integer
        Dim dRow As DataRow
        Dim isFound As Boolean
        For i = 0 To dt.Rows.Count - 1
            dRow = dt.Rows(i)

            isFound = False          'isFound represents whether item is in both tables, so in our logic 
            'these checks verify that item has to be erased from DB
            If Not whomToApplyArrayList Is Nothing Then
                For j = 0 To whomToApplyArrayList.Count - 1
                    If CInt(dRow("EmployeeTreeID")) = CInt(whomToApplyArrayList(j)) Then
                        isFound = True
                        Exit For
                    End If
                Next
            End If

            If Not isFound Then
                strSql = "DELETE FROM PolicyTreeEmployeeTree WHERE PolicyTreeID = " & policyTreeID
                strSql += " AND EmployeeTreeID = " & dRow("EmployeeTreeID")
                _mainForm.PMFile.Database.ExecuteNonQuery(strSql)
            End If
        Next

        If Not whomToApplyArrayList Is Nothing Then
            For k = 0 To whomToApplyArrayList.Count - 1
                isFound = False 'here, we control if we have not found item in both tables, so new one needs to be added
                For l = 0 To dt.Rows.Count - 1
                    dRow = dt.Rows(l)
                    If CInt(whomToApplyArrayList(k)) = CInt(dRow("EmployeeTreeID")) Then
                        isFound = True
                        Exit For
                    End If
                Next

                If Not isFound Then
                    strSql = "INSERT INTO PolicyTreeEmployeeTree (PolicyTreeID, EmployeeTreeID) VALUES (" & _
                        policyTreeID & ", " & CInt(whomToApplyArrayList(k)) & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(strSql)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Syncs PolicyTreeTags the same way as the employee links, by deleting stored tags that are
    ''' not in the list and inserting listed tags that are not stored. A Nothing list leaves the
    ''' stored tags unchanged.
    ''' </summary>
    Private Sub UpdatePolicyTreeTagsTable(ByVal tagsArrayList As ArrayList, ByVal policyTreeID As Integer)
        Try
            If Not tagsArrayList Is Nothing Then
                Dim strSql As String = "SELECT * FROM PolicyTreeTags WHERE PolicyTreeID = " & policyTreeID
                Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(strSql)
                Dim i, j, k, l As Integer
                Dim dRow As DataRow
                Dim isFound As Boolean

                For i = 0 To dt.Rows.Count - 1
                    dRow = dt.Rows(i)

                    isFound = False
                    For j = 0 To tagsArrayList.Count - 1
                        If CInt(dRow("TagsID")) = CInt(tagsArrayList(j)) Then
                            isFound = True
                            Exit For
                        End If
                    Next
                    If Not isFound Then
                        strSql = "DELETE FROM PolicyTreeTags WHERE PolicyTreeID = " & policyTreeID
                        strSql += " AND TagsID = " & dRow("TagsID")
                        _mainForm.PMFile.Database.ExecuteNonQuery(strSql)
                    End If
                Next


                For k = 0 To tagsArrayList.Count - 1
                    isFound = False
                    For l = 0 To dt.Rows.Count - 1
                        dRow = dt.Rows(l)
                        If CInt(tagsArrayList(k)) = CInt(dRow("TagsID")) Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        strSql = "INSERT INTO PolicyTreeTags (PolicyTreeID, TagsID) VALUES (" & _
                            policyTreeID & ", " & CInt(tagsArrayList(k)) & ")"
                        _mainForm.PMFile.Database.ExecuteNonQuery(strSql)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are shown here and not rethrown, so SaveHeadingInfo still returns its result
            ' after a failed tag sync.
            MessageBox.Show(ex.Message, "Error in UpdatePolicyTreeTagsTable", MessageBoxButtons.OK, _
                     MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


End Class
