Imports System.Data.OleDb

Partial Public Class PolicyTree

#Region " Policies Manual Tree "

    ''' <summary>
    ''' Walks the flat PolicyTree table depth first. Each call scans every row of dt for children of
    ''' pNodeID, adds a grid row for each Policy child, then recurses with that child's
    ''' PolicyTreeID, so every policy follows its ancestors in tree order. The parent links must
    ''' form no cycle, or the recursion never ends. The caller must set progressBar1.Maximum to at
    ''' least the number of nodes reached, because Value is raised once per node, headings included,
    ''' and a Value above Maximum throws.
    ''' </summary>
    Private Sub AddChildNodesWithEmployees(ByVal dataGridView1 As DataGridView, ByVal dt As DataTable, ByVal pNodeID As Integer, ByVal progressBar1 As ProgressBar, Optional ByVal parentNode As Crownwood.DotNetMagic.Controls.Node = Nothing)
        Dim colColor As Color
        Dim row As DataRow
        Dim i As Integer, j As Integer
        Dim lastEmailedDate As DateTime
        Dim policyTreeStatus As PolicyStatus
        Dim employeeStatus As PolicyStatus2
        Dim rowIndex As Integer
        Dim currentVersion As PolicyVersion
        ' Loop through each row, looking for matching PNodeID.
        For i = 0 To dt.Rows.Count - 1
            row = dt.Rows(i)
            colColor = Color.Green
            ' Find the correct parent PNodeID. If found, turn on that branch of the tree view.
            If CInt(row("PNodeID")) = pNodeID Then
                progressBar1.Value += 1
                ' NodeType is compared, ignoring case, with the name of EnumNodeType.Policy.
                ' Heading rows add no grid row but are still recursed into, so policies nested
                ' under headings still appear.
                If String.Compare(CStr(row("NodeType")), System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                    ' Column 0 is locked for deleted policies, column 1 holds the name, column 2
                    ' holds the e-mail link text, and columns 3 onward hold one employee each,
                    ' with that employee's tree id in the column Tag.
                    rowIndex = dataGridView1.Rows.Add()
                    policyTreeStatus.PolicyTreeID = CInt(row("PolicyTreeID"))
                    dataGridView1.Rows(rowIndex).Cells(1).Value = row("PolicyName")

                    ' Deleted policies stay in the grid, drawn in strikeout, and their first cell
                    ' cannot be edited.
                    If CBool(row("Deleted")) Then
                        dataGridView1.Rows(rowIndex).Cells(0).ReadOnly = True
                        Dim myDataGridViewCellStyle As New DataGridViewCellStyle()
                        Dim strikeOutFont As New Font(dataGridView1.DefaultCellStyle.Font, FontStyle.Strikeout)
                        myDataGridViewCellStyle.Font = strikeOutFont
                        dataGridView1.Rows(rowIndex).Cells(1).Style = myDataGridViewCellStyle
                    End If
                    policyTreeStatus.PolicyName = CStr(row("PolicyName"))
                    ' The version parts are copied into the status, so the row Tag carries the id,
                    ' name and version together for later handlers.
                    currentVersion = New PolicyVersion
                    currentVersion.UpdateVersionFields(row)
                    policyTreeStatus.PolicyMajor = currentVersion.PolicyMajor
                    policyTreeStatus.PolicyMinor = currentVersion.PolicyMinor
                    policyTreeStatus.PolicyBuild = currentVersion.PolicyBuild
                    policyTreeStatus.PolicyRevision = currentVersion.PolicyRevision
                    lastEmailedDate = Email.GetLastEmailedDate(_mainForm.PMFile.Database, CInt(row("PolicyTreeID")))
                    ' A DateTime compared with Nothing is compared with DateTime.MinValue, so
                    ' "View" is shown only when some real date comes back.
                    If lastEmailedDate <> Nothing Then
                        dataGridView1.Rows(rowIndex).Cells(2).Value = "View"
                    End If

                    ' Each employee cell gets that employee's PolicyStatus2 in its Tag. A cell
                    ' with no entry keeps a Nothing Tag, and drawing code reading the Tags has to
                    ' allow for that.
                    For j = 3 To dataGridView1.Columns.Count - 1
                        If _policyTreeCol.Contains(row("PolicyTreeID").ToString) Then
                            Dim policyTreeEmployeeCol As Collection = CType(_policyTreeCol(row("PolicyTreeID").ToString), Collection)
                            If policyTreeEmployeeCol.Contains(dataGridView1.Columns(j).Tag.ToString) Then
                                employeeStatus = CType(policyTreeEmployeeCol(dataGridView1.Columns(j).Tag.ToString), PolicyStatus2)
                                dataGridView1.Rows(rowIndex).Cells(j).Tag = employeeStatus
                            End If
                        End If
                    Next
                    ' This is set after the employee cells, so the row Tag holds the completed
                    ' status.
                    dataGridView1.Rows(rowIndex).Tag = policyTreeStatus
                End If
                ' The recursion runs for every matched node, not just policies, so children of
                ' headings are reached.
                AddChildNodesWithEmployees(dataGridView1, dt, CInt(row("PolicyTreeID")), progressBar1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same recursive walk as AddChildNodesWithEmployees, but for one employee. Column 0
    ''' holds the policy name, column 1 the notification state and column 2 the agreement state,
    ''' filled from _policyTreeCol[policy][employeeTreeId].
    ''' </summary>
    Public Sub AddChildNodesForEmployee(ByVal dataGridView1 As DataGridView, ByVal dt As DataTable, ByVal pNodeID As Integer, ByVal employeeTreeId As Integer)
        Dim row As DataRow
        Dim i As Integer, rowIndex As Integer
        Dim policyTreeEmployeeCol As Collection
        Dim employeeStatus As PolicyStatus2
        For i = 0 To dt.Rows.Count - 1
            row = dt.Rows(i)
            ' Find the correct parent PNodeID. If found, turn on that branch of the tree view.
            If CInt(row("PNodeID")) = pNodeID Then
                If String.Compare(CStr(row("NodeType")), System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) = 0 Then
                    rowIndex = dataGridView1.Rows.Add()
                    dataGridView1.Rows(rowIndex).Cells(0).Value = row("PolicyName")

                    If CBool(row("Deleted")) Then
                        Dim myDataGridViewCellStyle As New DataGridViewCellStyle()
                        Dim strikeOutFont As New Font(dataGridView1.DefaultCellStyle.Font, FontStyle.Strikeout)
                        myDataGridViewCellStyle.Font = strikeOutFont
                        dataGridView1.Rows(rowIndex).Cells(0).Style = myDataGridViewCellStyle
                    End If

                    If _policyTreeCol.Contains(row("PolicyTreeID").ToString) Then
                        policyTreeEmployeeCol = CType(_policyTreeCol(row("PolicyTreeID").ToString), Collection)
                        If policyTreeEmployeeCol.Contains(employeeTreeId.ToString) Then
                            employeeStatus = CType(policyTreeEmployeeCol(employeeTreeId.ToString), PolicyStatus2)
                            ' Agreement is shown only for sent policies. Confirmation 2 gives a
                            ' green "Agreed", 1 gives an uncoloured "Disagreed", and any other
                            ' value leaves cell 2 empty. For example, Sent = True with
                            ' Confirmation = 0 shows only a green "Notified".
                            If employeeStatus.Sent Then
                                dataGridView1.Rows(rowIndex).Cells(1).Style.BackColor = Color.Green
                                dataGridView1.Rows(rowIndex).Cells(1).Value = "Notified"
                                If employeeStatus.Confirmation = 2 Then
                                    dataGridView1.Rows(rowIndex).Cells(2).Style.BackColor = Color.Green
                                    dataGridView1.Rows(rowIndex).Cells(2).Value = "Agreed"
                                ElseIf employeeStatus.Confirmation = 1 Then
                                    dataGridView1.Rows(rowIndex).Cells(2).Value = "Disagreed"
                                End If
                            End If
                        End If
                    End If
                End If
                ' The walk recurses through headings as well as policies, as in
                ' AddChildNodesWithEmployees.
                AddChildNodesForEmployee(dataGridView1, dt, CInt(row("PolicyTreeID")), employeeTreeId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts a Group node, with StatusID 0, at the place in the tree worked out from treeNodeInfo
    ''' by GetNextDepth, GetNextNodeOrder and GetPNodeID. It returns the new PolicyTreeID, or 0
    ''' after showing any error.
    ''' </summary>
    Public Function AddNewHeading(ByVal treeNodeInfo As TNodeInfo, ByVal newPolicyName As String) As Integer
        Try
            Dim nodeType As String = System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Group)
            ' Single quotes in the name are doubled so the SQL literal stays valid: Staff's Rules
            ' becomes 'Staff''s Rules'.
            Dim sql As String = "INSERT INTO PolicyTree (PolicyName, Depth, NodeOrder, PNodeID, NodeType, StatusID) VALUES ('" & newPolicyName.Replace("'", "''") & "', " & CStr(GetNextDepth(treeNodeInfo)) & ", " & CStr(GetNextNodeOrder(treeNodeInfo)) & ", " & CStr(GetPNodeID(treeNodeInfo)) & ", '" & nodeType & "', 0)"
            _mainForm.PMFile.Database.ExecuteNonQuery(sql)
            ' The new row's id is taken as the highest PolicyTreeID, which relies on ids
            ' increasing with each insert.
            sql = "SELECT MAX(PolicyTreeID) FROM PolicyTree"
            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
            Dim policyTreeID As Integer = CInt(IIf(dt.Rows.Count > 0, dt.Rows(0)(0), 0))
            Return policyTreeID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewHeading", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts the PolicyTree row, reads back its id, adds one PolicyText row filled from the
    ''' source chosen on the form, links the chosen employees and stores the tags. Each statement
    ''' commits on its own, so an exception part way through leaves the earlier rows in place. The
    ''' Catch has no Return, so the function then returns 0, the Integer default.
    ''' </summary>
    Public Function AddNewPolicy(ByVal treeNodeInfo As TNodeInfo, ByVal addNewPolicyForm As AddNewPolicyForm) As Integer
        Dim dbAdapter As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim dbConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try
            ' Get the inital policy details.
            Dim policyTitle As String = addNewPolicyForm.policyTitleTextBox.Text.Trim
            Dim policyNo As String = addNewPolicyForm.policyNoTextBox.Text.Trim
            Dim nodeType As String = System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)

            ' The DateTimePicker value is turned into a string in the current culture's date
            ' format before it goes into the SQL.
            Dim createdDate As String = addNewPolicyForm.createdByDateTimePicker.Value
            Dim modifiedDate As String = addNewPolicyForm.modifiedDateTextBox.Text
            Dim createdBy As String = addNewPolicyForm.createdByTextBox.Text.Trim
            Dim modifiedBy As String = addNewPolicyForm.modifiedByTextBox.Text.Trim
            Dim approvedBy As String = addNewPolicyForm.approvedByTextBox.Text.Trim
            ' The combo position maps to StatusID by adding one. With nothing selected,
            ' SelectedIndex is -1, so StatusID becomes 0.
            Dim policyStatusID As Integer = addNewPolicyForm.statusComboBox.SelectedIndex + 1

            Dim sql As String = "INSERT INTO PolicyTree (PolicyName, PolicyNo, Depth, NodeOrder, PNodeID, NodeType, CreatedDate, ModifiedDate, CreatedBy, ModifiedBy, ApprovedBy, StatusID) VALUES ('" & policyTitle.Replace("'", "''") & "', '" & policyNo.Replace("'", "''") & "', " & CStr(GetNextDepth(treeNodeInfo)) & ", " & CStr(GetNextNodeOrder(treeNodeInfo)) & ", " & CStr(GetPNodeID(treeNodeInfo)) & ", '" & nodeType & "', '" & createdDate & "', '" & modifiedDate.Replace("'", "''") & "', '" & createdBy.Replace("'", "''") & "', '" & modifiedBy.Replace("'", "''") & "', '" & approvedBy.Replace("'", "''") & "', " & policyStatusID & ")"
            _mainForm.PMFile.Database.ExecuteNonQuery(sql)

            sql = "SELECT MAX(PolicyTreeID) FROM PolicyTree"
            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
            Dim policyTreeID As Integer = CInt(dt.Rows(0)(0))

            Dim ds As New DataSet

            ' The database's own connection is opened here for the adapter and closed in Finally,
            ' on success or failure.
            dbConnection = _mainForm.PMFile.Database.Connection
            dbConnection.Open()

            ' The whole table is selected so that the command builder can derive the INSERT
            ' command that dbAdapter.Update uses later.
            dbAdapter = New OleDbDataAdapter("SELECT * FROM PolicyText", dbConnection)
            Dim dbCommandBuilder As New System.Data.OleDb.OleDbCommandBuilder(dbAdapter)

            ' FillSchema without a table name creates a table called "Table". Renaming it lets
            ' Fill(ds, "PolicyText") load into this table, with its key information, instead of
            ' creating a second table.
            dbAdapter.FillSchema(ds, SchemaType.Source)
            dt = ds.Tables("Table")
            dt.TableName = "PolicyText"

            ' Existing rows load unchanged, so Update sends only the row added below.
            dbAdapter.Fill(ds, "PolicyText")
            Dim newRow As DataRow
            newRow = dt.NewRow()

            ' Exactly one of three sources fills the sections. If no radio button is checked, the
            ' new row gets only its PolicyTreeID.
            If addNewPolicyForm.importFromResLibRadioButton.Checked Then
                ' The selected node's Tag must hold a FileInfo, or CType throws and the insert
                ' stops after the PolicyTree row.
                Dim fileInfo As System.IO.FileInfo = CType(addNewPolicyForm.SelectResourceForm.TreeControl1.SelectedNode.Tag, System.IO.FileInfo)
                RetrieveFieldsFromResoureLibaryFile(newRow, fileInfo.FullName)

            ElseIf addNewPolicyForm.importFromFileRadioButton.Checked Then
                ' A whole imported file goes into the Document column, while step-by-step text
                ' goes into Description.
                newRow("Document") = addNewPolicyForm.DescriptionText

            ElseIf addNewPolicyForm.stepByStepRadioButton.Checked Then
                newRow("Description") = addNewPolicyForm.DescriptionText
                newRow("Purpose") = addNewPolicyForm.PurposeText
                newRow("Scope") = addNewPolicyForm.ScopeText
            End If
            newRow("PolicyTreeID") = policyTreeID
            dt.Rows.Add(newRow)
            ' The added row has the Added state, so Update turns it into one INSERT.
            dbAdapter.Update(ds, "PolicyText")

            If addNewPolicyForm.WhomToApply IsNot Nothing Then
                For y As Integer = 0 To addNewPolicyForm.WhomToApply.Count - 1
                    ' Each WhomToApply entry is written without quotes as a number and becomes one
                    ' PolicyTreeEmployeeTree link.
                    sql = "INSERT INTO PolicyTreeEmployeeTree (PolicyTreeID, EmployeeTreeID) VALUES (" & CStr(policyTreeID) & ", " & addNewPolicyForm.WhomToApply(y) & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                Next
            End If
            UpdatePolicyTreeTagsTable(addNewPolicyForm.TagsArrayList, policyTreeID)

            Return policyTreeID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewPolicy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If dbAdapter IsNot Nothing Then dbAdapter.Dispose()
            If dbConnection IsNot Nothing Then dbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the sections of the policy's first PolicyText row with those found in the library
    ''' file, saves it, and then stamps ModifiedDate. It returns True even when the policy has no
    ''' PolicyText row; in that case nothing is written and the date is not changed. It returns
    ''' False after showing an error.
    ''' </summary>
    Public Function ResetPolicy(ByVal policyTreeID As Integer, ByVal fileInfo As System.IO.FileInfo) As Boolean
        Dim dbAdapter As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim dbConnection As System.Data.OleDb.OleDbConnection = Nothing
        ' This is set only after a successful save, so Finally stamps ModifiedDate only when the
        ' text really changed. The stamp runs after the adapter's connection is closed.
        Dim bUpdateVersionNo As Boolean
        Try
            ' Get the inital policy details.
            Dim ds As New DataSet

            dbConnection = _mainForm.PMFile.Database.Connection
            dbConnection.Open()

            dbAdapter = New OleDbDataAdapter("SELECT * FROM PolicyText WHERE PolicyTreeID = " & policyTreeID, dbConnection)
            Dim dbCommandBuilder As New System.Data.OleDb.OleDbCommandBuilder(dbAdapter)

            dbAdapter.FillSchema(ds, SchemaType.Source)
            Dim dt As DataTable = ds.Tables("Table")
            dt.TableName = "PolicyText"

            dbAdapter.Fill(ds, "PolicyText")
            ' Let's find the first policy record.
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                ' Only sections whose labels appear in the file are assigned. A policy whose file
                ' lacks a "Scope" label keeps its old Scope.
                RetrieveFieldsFromResoureLibaryFile(row, fileInfo.FullName)
                dbAdapter.Update(ds, "PolicyText")
                bUpdateVersionNo = True
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ResetPolicy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If dbAdapter IsNot Nothing Then dbAdapter.Dispose()
            If dbConnection IsNot Nothing Then dbConnection.Close()
            If bUpdateVersionNo = True Then
                ' Now.ToString writes the date in the current culture's format.
                Dim sql As String = "UPDATE PolicyTree SET ModifiedDate = '" & Now.ToString & "' WHERE PolicyTreeID = " & policyTreeID
                _mainForm.PMFile.Database.ExecuteNonQuery(sql)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Works like AddNewPolicy, but the details are generated rather than read from the form. The
    ''' number comes from GetPolicyRef, both dates are now, the people come from the EmployeeTree
    ''' helpers, and the status is 2. The PolicyText row holds only its PolicyTreeID. After a caught
    ''' exception the function returns 0.
    ''' </summary>
    Public Function AddNewPolicyWithBlank(ByVal treeNodeInfo As TNodeInfo, ByVal addNewPolicyWithBlankForm As AddNewPolicyWithBlank) As Integer
        Dim dbAdapter As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim dbConnection As System.Data.OleDb.OleDbConnection = Nothing

        Try
            ' Get the inital policy details.
            Dim policyTitle As String = addNewPolicyWithBlankForm.policyNameTextBox.Text.Trim
            ' GetPolicyRef returns an empty string on error, and the policy is then saved with a
            ' blank PolicyNo.
            Dim policyNo As String = GetPolicyRef()
            Dim nodeType As String = System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy)

            Dim createdDate As String = Now.ToString
            Dim modifiedDate As String = Now.ToString
            Dim createdBy As String = EmployeeTree.GetCreatedBy(BradanorCommData.EmpListDb)
            Dim modifiedBy As String = EmployeeTree.GetModifiedBy(BradanorCommData.EmpListDb)
            Dim approvedBy As String = EmployeeTree.GetApprovedBy(BradanorCommData.EmpListDb)
            ' This equals what AddNewPolicy stores when the second status entry is selected.
            Dim policyStatusID As Integer = 2

            Dim sql As String = "INSERT INTO PolicyTree (PolicyName, PolicyNo, Depth, NodeOrder, PNodeID, NodeType, CreatedDate, ModifiedDate, CreatedBy, ModifiedBy, ApprovedBy, StatusID) VALUES ('" & policyTitle.Replace("'", "''") & "', '" & policyNo.Replace("'", "''") & "', " & CStr(GetNextDepth(treeNodeInfo)) & ", " & CStr(GetNextNodeOrder(treeNodeInfo)) & ", " & CStr(GetPNodeID(treeNodeInfo)) & ", '" & nodeType & "', '" & createdDate & "', '" & modifiedDate & "', '" & createdBy.Replace("'", "''") & "', '" & modifiedBy.Replace("'", "''") & "', '" & approvedBy.Replace("'", "''") & "', " & policyStatusID & ")"
            _mainForm.PMFile.Database.ExecuteNonQuery(sql)
            ' Get the new PolicyTreeId.
            sql = "SELECT MAX(PolicyTreeID) FROM PolicyTree"
            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)
            Dim policyTreeID As Integer = CInt(dt.Rows(0)(0))

            Dim ds As New DataSet

            dbConnection = _mainForm.PMFile.Database.Connection
            dbConnection.Open()

            dbAdapter = New OleDbDataAdapter("SELECT * FROM PolicyText", dbConnection)
            Dim dbCommandBuilder As New System.Data.OleDb.OleDbCommandBuilder(dbAdapter)

            dbAdapter.FillSchema(ds, SchemaType.Source)
            dt = ds.Tables("Table")
            dt.TableName = "PolicyText"

            dbAdapter.Fill(ds, "PolicyText")
            Dim newRow As DataRow
            newRow = dt.NewRow()

            ' No section column is set, so the policy's text starts empty.
            newRow("PolicyTreeID") = policyTreeID
            dt.Rows.Add(newRow)
            dbAdapter.Update(ds, "PolicyText")

            If addNewPolicyWithBlankForm.WhomToApply IsNot Nothing Then
                For y As Integer = 0 To addNewPolicyWithBlankForm.WhomToApply.Count - 1
                    sql = "INSERT INTO PolicyTreeEmployeeTree (PolicyTreeID, EmployeeTreeID) VALUES (" & CStr(policyTreeID) & ", " & addNewPolicyWithBlankForm.WhomToApply(y) & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)
                Next
            End If
            UpdatePolicyTreeTagsTable(addNewPolicyWithBlankForm.TagsArrayList, policyTreeID)
            Return policyTreeID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewPolicy", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If dbAdapter IsNot Nothing Then dbAdapter.Dispose()
            If dbConnection IsNot Nothing Then dbConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Finds the largest number after "PN" among existing PolicyNo values, adds one and pads the
    ''' result to at least four digits. For example, PN0007, PN0012 and PNX give 12 as the largest,
    ''' so the result is "PN0013". With no PN numbers the result is "PN0001", and PN12345 gives
    ''' "PN12346", because padding never shortens. It returns an empty string after showing an
    ''' error.
    ''' </summary>
    Public Function GetPolicyRef() As String
        Try
            Dim policyRef As String
            Dim maxCount As Integer
            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyTree WHERE PolicyNo LIKE 'PN%'")
            Dim value As String, num As String, parsed As Integer
            For j As Integer = 0 To dt.Rows.Count - 1
                value = dt.Rows(j)("PolicyNo").ToString
                ' LIKE 'PN%' guarantees at least two characters, so Substring(2) cannot run past
                ' the end.
                num = value.Substring(2)
                ' Suffixes that are not numeric are skipped and do not affect the count.
                If Integer.TryParse(num, parsed) AndAlso parsed > maxCount Then
                    maxCount = parsed
                End If
            Next
            maxCount += 1
            policyRef = "PN" & maxCount.ToString("0000")
            Return policyRef
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetPolicyRef", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Loads the file into TempTern and scans its bold runs. A bold run whose trimmed text is
    ''' exactly Policy, Purpose, Scope or Procedure is a label. The text from the line after a label
    ''' up to the end of the line before the next label is copied as RTF through _mergeTern into
    ''' Description, Purpose, Scope or Document. The last label's section runs to the end of the
    ''' document. Other bold text inside a section stays part of it. When a label repeats, the later
    ''' section wins.
    ''' </summary>
    Private Sub RetrieveFieldsFromResoureLibaryFile(ByVal newRow As DataRow, ByVal fileName As String)
        Dim textSel As String

        Dim fieldName As String = String.Empty

        ' Read the Interchange file.
        _mainForm.TempTern.ReadTerFile(fileName)
        Dim terField As SubSystems.TE.tc.StrTerField
        _mainForm.TempTern.GetTerFields(terField)

        Dim maxColOrLen As Integer
        Dim numColsOrLen() As Integer
        Dim text As String
        Dim startCol As Integer, startLine As Integer, newCol As Integer, newLine As Integer, boldCol As Integer
        Dim foundLabelField As Boolean
        Dim boldRow As Integer, boldLen As Integer, len As Integer

        ' The last column of the last line, turned into an absolute position, marks the document
        ' end. It bounds the bold search and closes the final section.
        Dim lastLine As Integer = terField.TotalLines - 1
        ' TerGetLine returns the line length, so the last column index is one less, or 0 for an
        ' empty line.
        maxColOrLen = _mainForm.TempTern.TerGetLine(lastLine, text, numColsOrLen)
        If maxColOrLen > 0 Then
            len = maxColOrLen - 1
        Else
            len = 0
        End If
        Dim docLen As Integer = _mainForm.TempTern.TerRowColToAbs(lastLine, len)

        ' Find bold text and match.
        While _mainForm.TempTern.TerLocateStyle(256, boldRow, boldCol, boldLen)
            ' This is the absolute position just after the bold run. Once it passes docLen, the
            ' search has left the text and the loop stops.
            Dim position As Integer = _mainForm.TempTern.TerRowColToAbs(boldRow, boldCol) + boldLen
            If position > docLen Then Exit While

            ' Found and matched ok. Now get the bold text.
            _mainForm.TempTern.SelectTerText(boldRow, boldCol, boldRow, boldCol + boldLen, True)
            textSel = _mainForm.TempTern.TerGetTextSel
            ' Trimming lets " Scope " match the label "Scope".
            textSel = textSel.Trim

            _mainForm.TempTern.DeselectTerText(True)

            If foundLabelField Then
                If textSel = "Policy" Or _
                    textSel = "Purpose" Or _
                    textSel = "Scope" Or _
                    textSel = "Procedure" Then

                    foundLabelField = False
                    ' The open section ends at the last column of the line just before the new
                    ' label.
                    newLine = boldRow - 1
                    maxColOrLen = _mainForm.TempTern.TerGetLine(newLine, text, numColsOrLen)
                    If maxColOrLen > 0 Then
                        newCol = maxColOrLen - 1
                    Else
                        newCol = 0
                    End If

                    If startLine <= newLine Then
                        _mainForm.TempTern.SelectTerText(startLine, startCol, newLine, newCol, True)
                        ' The merge buffer is emptied first so that it holds only this section's
                        ' RTF.
                        _mergeTern.Data = String.Empty
                        _mergeTern.InsertRtfBuf(_mainForm.TempTern.TerGetRtfSel(), -1, -1, True)
                        Select Case fieldName
                            Case "Policy"
                                newRow("Description") = _mergeTern.GetTerBuffer
                            Case "Purpose"
                                newRow("Purpose") = _mergeTern.GetTerBuffer
                            Case "Scope"
                                newRow("Scope") = _mergeTern.GetTerBuffer
                            Case "Procedure"
                                newRow("Document") = _mergeTern.GetTerBuffer
                        End Select

                        _mainForm.TempTern.DeselectTerText(True)
                    Else
                        Select Case fieldName
                            Case "Policy"
                                newRow("Description") = Nothing
                            Case "Purpose"
                                newRow("Purpose") = Nothing
                            Case "Scope"
                                newRow("Scope") = Nothing
                            Case "Procedure"
                                newRow("Document") = Nothing
                        End Select
                    End If

                    Select Case textSel
                        Case "Policy"
                            fieldName = "Policy"
                            foundLabelField = True
                        Case "Purpose"
                            fieldName = "Purpose"
                            foundLabelField = True
                        Case "Scope"
                            fieldName = "Scope"
                            foundLabelField = True
                        Case "Procedure"
                            fieldName = "Procedure"
                            foundLabelField = True
                    End Select
                    ' The next section starts at column 0 of the line after the label, so any
                    ' other text on a label's own line is never copied.
                    startLine = boldRow + 1
                    startCol = 0
                End If
            Else
                Select Case textSel
                    Case "Policy"
                        fieldName = "Policy"
                        foundLabelField = True
                    Case "Purpose"
                        fieldName = "Purpose"
                        foundLabelField = True
                    Case "Scope"
                        fieldName = "Scope"
                        foundLabelField = True
                    Case "Procedure"
                        fieldName = "Procedure"
                        foundLabelField = True
                End Select
                ' Before the first label this also runs for other bold text, but the first label
                ' then resets startLine.
                startLine = boldRow + 1
                startCol = 0
            End If
            ' The row and column passed to the next TerLocateStyle call are moved to just after
            ' this run, so the search moves forward.
            _mainForm.TempTern.TerAbsToRowCol(position, boldRow, boldCol)
        End While

        ' The section still open when the search ends runs to the last column of the last line.
        If foundLabelField AndAlso _
            (fieldName = "Policy" Or _
            fieldName = "Purpose" Or _
            fieldName = "Scope" Or _
            fieldName = "Procedure") Then
            foundLabelField = False
            newLine = lastLine
            newCol = len

            If startLine <= newLine Then
                _mainForm.TempTern.SelectTerText(startLine, startCol, newLine, newCol, True)
                _mergeTern.Data = String.Empty
                _mergeTern.InsertRtfBuf(_mainForm.TempTern.TerGetRtfSel(), -1, -1, True)
                Select Case fieldName
                    Case "Policy"
                        newRow("Description") = _mergeTern.GetTerBuffer
                    Case "Purpose"
                        newRow("Purpose") = _mergeTern.GetTerBuffer
                    Case "Scope"
                        newRow("Scope") = _mergeTern.GetTerBuffer
                    Case "Procedure"
                        newRow("Document") = _mergeTern.GetTerBuffer
                End Select
                _mainForm.TempTern.DeselectTerText(True)
            Else
                Select Case fieldName
                    Case "Policy"
                        newRow("Description") = Nothing
                    Case "Purpose"
                        newRow("Purpose") = Nothing
                    Case "Scope"
                        newRow("Scope") = Nothing
                    Case "Procedure"
                        newRow("Document") = Nothing
                End Select
            End If
        End If
    End Sub

#End Region

End Class
