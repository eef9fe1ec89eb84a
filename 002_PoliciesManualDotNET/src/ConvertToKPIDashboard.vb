Public Class ConvertToKPIDashboard

    Public FlgUseDocFormat As Boolean = False

    Private _mainForm As MainForm
    ''' <summary>
    ''' Declared WithEvents so that this class can handle the form's RunCompilation event, which is
    ''' where all the compiling work runs.
    ''' </summary>
    Private WithEvents _progressBarForm As ProgressBarForm

    Private WithEvents _tern1 As SubSystems.TE.Tern

    Private _isDraftingSuccessful As Boolean
    ''' <summary>
    ''' Holds one row per selected tree node that was found in the database. It is rebuilt on every
    ''' run and exposed through dbResult.
    ''' </summary>
    Private _dbResult As DataTable = Nothing

    Private _header As RepHDRFTR
    Private _footer As RepHDRFTR
    Private _pgNumShow As Boolean
    Private _detailsLoc As DetailsLoc
    Private _selPageStyleId As Integer

    Private _includeFields As PolicyFields

#Region " Enumerations "
    Private Enum HTRFTRShow
        Yes = 1
        No = 0
    End Enum
    Public Enum DetailsLoc
        AfterPolicyHeader = 1
        AfterPolicyRef = 2
        AfterProcedure = 3
        DontInclude = 4
    End Enum
#End Region

#Region " Structures "
    'Structure for the included fields
    Public Structure PolicyFields
        Dim Tags As Boolean
        Dim Approvedby As Boolean
    End Structure
    ' Structure for the header/footer(with Show attrib.)
    Private Structure RepHDRFTR
        Dim Show As HTRFTRShow
        Dim Text As String
    End Structure
#End Region

    ''' <summary>
    ''' This flag is shared between ConvertingToKPIDashboard and the RunCompilation handler. The
    ''' handler sets it when any policy fails, and the public function reports its inverse once the
    ''' dialog closes.
    ''' </summary>
    Dim isRuntimeError As Boolean

#Region "Header Information "

    Private _CompanyID As String

    Public WriteOnly Property CompanyID() As String
        Set(ByVal value As String)
            _CompanyID = value
        End Set
    End Property

    Private _TemplateID As Integer

    Public WriteOnly Property TemplateID() As Integer
        Set(ByVal value As Integer)
            _TemplateID = value
        End Set
    End Property

    Private _isNewTemplate As Boolean

    Public WriteOnly Property isNewTemplate() As Boolean
        Set(ByVal value As Boolean)
            _isNewTemplate = value
        End Set
    End Property

#End Region

    ReadOnly Property IsDraftingSuccessful() As Boolean
        Get
            Return _isDraftingSuccessful
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until a compilation has run. After a run it returns whatever rows were added
    ''' before completion or before the first error.
    ''' </summary>
    ReadOnly Property dbResult() As DataTable
        Get
            dbResult = _dbResult
        End Get
    End Property

    ''' <summary>
    ''' Must be set before ConvertingToKPIDashboard is called. Everything else reads the policy
    ''' tree, the database and the Tern1 editor through this form.
    ''' </summary>
    WriteOnly Property MainForm() As MainForm

        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property


    ''' <summary>
    ''' Opens the progress form modally. The work itself happens in the RunCompilation handler while
    ''' the dialog is open, so the result can only be read after ShowDialog returns. It returns True
    ''' when the handler recorded no runtime error.
    ''' </summary>
    Public Function ConvertingToKPIDashboard() As Boolean

        Try

            isRuntimeError = False

            '---------------------------------------------------------------------------------------------------
            'Compiling all polices into one document.
            '---------------------------------------------------------------------------------------------------

            _progressBarForm = New ProgressBarForm
            _progressBarForm.MainForm = _mainForm
            ' Blocks until the handler's Finally block closes the form.
            _progressBarForm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CompileAndExport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        ' The handler catches its own exceptions, so an error inside the compilation loop reaches
        ' this point only through isRuntimeError.
        ConvertingToKPIDashboard = Not isRuntimeError

    End Function

    ''' <summary>
    ''' For every node id in WhatToCompileArr, this reads the policy and adds a row with its tree
    ''' position. For pages that are not categories, it also lays the policy out in Tern1, prints it
    ''' to the PDF printer, and stores the PDF bytes as Base64 in Content.
    ''' </summary>
    Private Sub _progressBarForm_RunCompilation() Handles _progressBarForm.RunCompilation

        Try

            ' A new table is created per run, so rows from an earlier run never carry over.
            _dbResult = New DataTable()

            With _dbResult.Columns

                .Add(New DataColumn("id", Type.GetType("System.Int32")))
                ' This column is named ParentId but is assigned below as "ParentID". DataRow
                ' lookup by name is case-insensitive, so both refer to the same column.
                .Add(New DataColumn("ParentId", Type.GetType("System.Int32")))
                .Add(New DataColumn("NodeOrder", Type.GetType("System.Int32")))
                ' Stored as the string "Y" or "N" rather than a Boolean.
                .Add(New DataColumn("isCategory", Type.GetType("System.String")))
                .Add(New DataColumn("Title", Type.GetType("System.String")))
                .Add(New DataColumn("ShortDesc", Type.GetType("System.String")))
                ' Holds the Base64 text of the generated PDF. It is an empty string for categories
                ' and for pages whose PDF could not be produced.
                .Add(New DataColumn("Content", Type.GetType("System.String")))
                .Add(New DataColumn("FileName", Type.GetType("System.String")))
                .Add(New DataColumn("DashboardID", Type.GetType("System.Int32")))

            End With

            _progressBarForm.ProgressBar1.Style = ProgressBarStyle.Continuous

            ' Raising the error inside the Try sends control to the Catch, which shows the message
            ' and marks the run as failed.
            If _mainForm.PolicyTree.WhatToCompileArr Is Nothing Then
                Err.Raise(400, , "There is not any selected policy.")
            Else
                ' The bar counts nodes. For example, with 5 selected nodes the maximum is 5, and
                ' the bar reaches 5 on the last one.
                _progressBarForm.ProgressBar1.Maximum = _mainForm.PolicyTree.WhatToCompileArr.Count
            End If


            '----------------------------------------------------------------------------------------------------
            '   Populating all tags
            '----------------------------------------------------------------------------------------------------
            Dim sql As String
            sql = ""

            ' All tag links for every policy are loaded once, ordered by TagOrder. Each policy
            ' then filters this table in memory instead of issuing its own query.
            sql = "SELECT PolicyTreeTags.PolicyTreeID AS PolicyTreeID, Tags.TagName AS TagName "
            sql += "FROM PolicyTreeTags "
            sql += "INNER JOIN Tags "
            sql += "ON PolicyTreeTags.TagsID = Tags.TagsID "
            sql += "ORDER BY TagOrder"

            ' Filtering with Select below keeps TagOrder as the order of the tags.
            Dim rsTags As DataTable = _mainForm.PMFile.Database.ExecuteReader(sql)


            Dim startId As Integer = _mainForm.PolicyTree.CurPolicyTreeId
            Dim polNodeId As Short
            Dim ctr As Integer = 0

            Dim rsPolicy As DataTable = Nothing
            Dim dtRow As DataRow = Nothing
            Dim content As String = ""


            For Each polNodeId In _mainForm.PolicyTree.WhatToCompileArr

                ctr = ctr + 1
                If rsPolicy Is Nothing Then
                    rsPolicy = New DataTable
                Else
                    rsPolicy.Rows.Clear()
                End If

                ' The left outer join still returns the policy row when no policyText row exists.
                ' In that case Description, Purpose, Scope and Document come back as DBNull and
                ' are turned into empty strings further down.
                sql = "select a.*, b.Description, b.Purpose, b.scope, b.Document   from policyTree a  " & _
                    "left outer join policyText b on b.PolicyTreeID = a.PolicyTreeID  " & _
                    "where a.PolicyTreeID = " & polNodeId

                rsPolicy = _mainForm.PMFile.Database.ExecuteReader(sql)

                ' A node id with no matching row adds nothing to the result. Because ctr was
                ' already incremented, the progress bar skips that step.
                If rsPolicy.Rows.Count > 0 Then

                    _progressBarForm.Label1.Text = "Compiling " & rsPolicy.Rows(0)("PolicyName")
                    _progressBarForm.Label1.Refresh()

                    _progressBarForm.ProgressBar1.Value = ctr
                    _progressBarForm.Refresh()
                    ' Lets the progress dialog repaint while this long loop runs on the UI thread.
                    Application.DoEvents()

                    dtRow = _dbResult.NewRow
                    dtRow("id") = polNodeId
                    ' Here PNodeID becomes the row's parent, and NodeOrder below keeps its
                    ' position among siblings, so the tree can be rebuilt from the table.
                    dtRow("ParentID") = rsPolicy.Rows(0)("PNodeID")

                    dtRow("Title") = rsPolicy.Rows(0)("PolicyName")

                    dtRow("NodeOrder") = rsPolicy.Rows(0)("NodeOrder")
                    dtRow("ShortDesc") = ""

                    'Check if this is not a category
                    content = ""
                    ' A node type of "handbook" or "group" (compared without case) marks a
                    ' category. Categories get no layout or PDF, and their Content stays at the
                    ' empty string it was just reset to.
                    If rsPolicy.Rows(0)("NodeType").ToString.ToLower = "handbook" OrElse rsPolicy.Rows(0)("NodeType").ToString.ToLower = "group" Then
                        dtRow("isCategory") = "Y"
                    Else
                        dtRow("isCategory") = "N"

                        Dim polVerFlds As DataRow
                        polVerFlds = rsPolicy.Rows(0)

                        Dim StatusString As String
                        Dim policyName As String
                        Dim policyNumber As String
                        Dim ModifiedDate As Date
                        Dim modifiedDateLabel As String
                        Dim PolicyVersion As String
                        Dim CreatedDate As Date
                        Dim createdDateLabel As String
                        Dim CreatedBy As String
                        Dim ModifiedBy As String
                        Dim ApprovedBy As String
                        Dim createdByLabel As String
                        Dim modifiedByLabel As String
                        Dim approvedByLabel As String
                        Dim statusLabel As String
                        Dim i As Integer
                        Dim StatusID As Integer
                        Dim strTags As String
                        Dim pVer As PolicyVersion
                        Dim strDescription As String
                        Dim strScope As String
                        Dim strPurpose As String
                        Dim warningDesc As Boolean = False

                        Dim doc As String

                        ' Collecting data from policy

                        createdDateLabel = Terminology.CreatedDate
                        modifiedDateLabel = Terminology.ModifiedDate
                        createdByLabel = Terminology.CreatedBy
                        modifiedByLabel = Terminology.ModifiedBy
                        approvedByLabel = Terminology.ApprovedBy
                        statusLabel = Terminology.Status

                        ' UpdateVersionFields reads the version parts from the same policy row.
                        pVer = New PolicyVersion
                        pVer.UpdateVersionFields(polVerFlds)

                        PolicyVersion = pVer.PolicyMajor.ToString & "." & pVer.PolicyMinor.ToString & "." & pVer.PolicyBuild.ToString & "." & pVer.PolicyRevision.ToString

                        CreatedDate = polVerFlds("CreatedDate")
                        ModifiedDate = polVerFlds("ModifiedDate")
                        CreatedBy = polVerFlds("CreatedBy")
                        ModifiedBy = polVerFlds("ModifiedBy")
                        ApprovedBy = polVerFlds("ApprovedBy")
                        StatusID = polVerFlds("StatusID")
                        ' Converts the numeric status id into the display text shown in the
                        ' details table.
                        StatusString = Status.GetSingular(StatusID)

                        policyNumber = polVerFlds("PolicyNo")
                        policyName = polVerFlds("PolicyName")
                        strTags = String.Empty


                        ' IIf does not short-circuit, but both of its branches are safe here. A
                        ' DBNull value becomes "", so the Trim calls below never see a null.
                        strDescription = IIf(IsDBNull(polVerFlds("Description")), "", polVerFlds("Description")).ToString
                        strPurpose = IIf(IsDBNull(polVerFlds("Purpose")), "", polVerFlds("Purpose")).ToString
                        strScope = IIf(IsDBNull(polVerFlds("Scope")), "", polVerFlds("Scope")).ToString

                        ' If any one of Description, Purpose or Scope is empty or only whitespace,
                        ' all three sections are left out of the layout. For example, a filled
                        ' Description with an empty Scope prints neither.
                        If (String.IsNullOrEmpty(strDescription.Trim()) Or String.IsNullOrEmpty(strPurpose.Trim()) Or String.IsNullOrEmpty(strScope.Trim())) = True Then

                            warningDesc = True
                        End If

                        ' The Document column holds the procedure body. It is inserted below
                        ' whether or not it is empty.
                        doc = IIf(IsDBNull(polVerFlds("Document")), "", polVerFlds("Document")).ToString

                        'get the policy tags
                        Dim filterRows As DataRow()
                        ' Selects this policy's tag rows from the table loaded before the loop.
                        filterRows = rsTags.Select("PolicyTreeID = " & polVerFlds("PolicyTreeID"))

                        'get the policy tags
                        For i = 0 To (filterRows.GetLength(0) - 1)
                            ' Tag names are joined with "/" in TagOrder. For example, tags HR then
                            ' Safety produce "HR/Safety", and no tags leave strTags empty.
                            If (i = 0) Then
                                strTags = filterRows(i)("TagName").ToString
                            Else
                                strTags = strTags & "/" & filterRows(i)("TagName").ToString
                            End If
                        Next

                        ' Margins are applied to the shared editor before it is refilled for this
                        ' policy.
                        _mainForm.TernWin.SetMarginsOfAllSections(_mainForm.Tern1)
                        'the editor is switched out of read only mode, otherwise
                        '  it will throw exception at data insertion time.
                        With _mainForm.Tern1
                            .ReadOnlyMode = False

                            ' Clears the editor, so each generated PDF holds only the current
                            ' policy.
                            .Data = String.Empty
                            .BackColor = Color.White
                            .SetTerFont("Arial", True)
                            .SetTerPointSize(11, True)


                            .SetTerCharStyle(2, True, True) 'bold on
                            ' Each heading follows the same pattern: bold on, insert the label,
                            ' move the cursor, bold off, then insert the value. This keeps the
                            ' label bold and the value in normal weight.
                            .InsertTerText(Terminology.PolicyRef & vbCrLf & vbNullChar, True)
                            .SetTerCursorPos(-1, 0, True)
                            .SetTerCharStyle(2, False, True) 'bold off
                            .InsertTerText(policyNumber & vbCrLf & vbCrLf & vbNullChar, True)

                            .SetTerCharStyle(2, True, True) 'bold on
                            .InsertTerText(Terminology.Policy & vbCrLf & vbNullChar, True)
                            .SetTerCursorPos(-1, 0, True)
                            .SetTerCharStyle(2, False, True) 'bold off
                            .InsertTerText(policyName & vbCrLf & vbCrLf & vbNullChar, True)

                            ' Description, Purpose and Scope are printed together or not at all,
                            ' depending on warningDesc.
                            If Not warningDesc Then

                                .SetTerCharStyle(2, True, True) 'bold on
                                .InsertTerText(Terminology.Description & vbCrLf & vbNullChar, True)
                                .SetTerCursorPos(-1, 0, True)
                                .SetTerCharStyle(2, False, True) 'bold off
                                ' These fields are inserted as RTF with InsertRtfBuf, so their own
                                ' formatting is kept, unlike the plain text labels.
                                .InsertRtfBuf(strDescription, -1, -1, True)
                                .SetTerCursorPos(-1, 0, True)
                                .InsertTerText(vbCrLf & vbNullChar, True)

                                .SetTerCharStyle(2, True, True) 'bold on
                                .InsertTerText(Terminology.Purpose & vbCrLf & vbNullChar, True)
                                .SetTerCursorPos(-1, 0, True)
                                .SetTerCharStyle(2, False, True) 'bold off
                                .InsertRtfBuf(strPurpose, -1, -1, True)
                                .SetTerCursorPos(-1, 0, True)
                                .InsertTerText(vbCrLf & vbCrLf & vbNullChar, True)

                                .SetTerCharStyle(2, True, True) 'bold on
                                .InsertTerText(Terminology.Scope & vbCrLf & vbNullChar, True)
                                .SetTerCursorPos(-1, 0, True)
                                .SetTerCharStyle(2, False, True) 'bold off
                                .InsertRtfBuf(strScope, -1, -1, True)
                                .SetTerCursorPos(-1, 0, True)
                                .InsertTerText(vbCrLf & vbCrLf & vbNullChar, True)
                            End If

                            .SetTerCharStyle(2, True, True) 'bold on
                            .InsertTerText(Terminology.Procedure & vbCrLf & vbNullChar, True)
                            .SetTerCursorPos(-1, 0, True)
                            .SetTerCharStyle(2, False, True) 'bold off
                            ' The Procedure heading and body are always printed, even when the
                            ' three sections above are skipped.
                            .InsertRtfBuf(doc, -1, -1, True)
                            .SetTerCursorPos(-1, 0, True)
                            .InsertTerText(vbCrLf & vbCrLf & vbNullChar, True)


                        End With

                        _mainForm.Tern1.TerMergeFields("MergeFields", "MergeData", True)

                        ' The details table is appended after the procedure, at the end of the
                        ' document.
                        PrintDetailFields(createdByLabel, CreatedBy, _
                                          modifiedByLabel, ModifiedBy, _
                                          approvedByLabel, ApprovedBy, _
                                          createdDateLabel, CreatedDate, _
                                          modifiedDateLabel, ModifiedDate, _
                                          statusLabel, StatusString, _
                                          PolicyVersion, strTags)


                        ' The page break comes after the details table, before the editor is
                        ' printed.
                        _mainForm.Tern1.TerPageBreak(True)

                        Dim pdfPath As String = ""


                        ' On success, pdfPath names the file the printer wrote. On failure,
                        ' Content stays empty, but the row is still added.
                        If (SaveReportAsPDF(pdfPath)) Then

                            Dim file As System.IO.FileStream = System.IO.File.Open(pdfPath, IO.FileMode.Open, IO.FileAccess.Read)
                            Dim br As New IO.BinaryReader(file)
                            Dim b() As Byte

                            ReDim b(file.Length)
                            Dim bytsRead As Long = file.Read(b, 0, file.Length)
                            ' Only the bytes that Read actually returned are encoded.
                            content = Convert.ToBase64String(b, 0, CInt(bytsRead))
                            file.Close()

                        End If

                        ' The temporary PDF is deleted whether or not it was read. SaveReportAsPDF
                        ' fills in the path before anything can fail, so a partly written file is
                        ' removed too.
                        If pdfPath.Trim() <> "" AndAlso System.IO.File.Exists(pdfPath) Then
                            Kill(pdfPath)
                        End If

                    End If

                    ' Category rows and pages that failed to print both reach this point, with
                    ' Content empty.
                    dtRow("Content") = content
                    _dbResult.Rows.Add(dtRow)

                End If

            Next polNodeId

        Catch ex As Exception
            ' The first failure stops the loop. Rows already added remain in _dbResult.
            MessageBox.Show(ex.Message, "Error in _progressBarForm_RunCompilation", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            _mainForm.MainWinBackToNormalView(False)
            ' Read by ConvertingToKPIDashboard after ShowDialog returns.
            isRuntimeError = True
        Finally
            ' Runs on success and on failure. Closing the form here is what lets ShowDialog in
            ' ConvertingToKPIDashboard return.
            _progressBarForm.Label1.Text = ""
            _progressBarForm.Label1.Refresh()
            _progressBarForm.Close()

            ' Switches the main window's tab control to its second tab after every run.
            Me._mainForm.TabControl1.SelectedIndex = 1

            System.GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a bold heading and a 4-by-4 bordered table at the end of the editor. Columns 0 and 2
    ''' hold labels, and columns 1 and 3 hold the matching values. It must run after the body is
    ''' inserted, because it moves the cursor to the end first.
    ''' </summary>
    Private Sub PrintDetailFields(ByVal createdByLabel As String, ByVal createdBy As String, _
                                  ByVal modifiedByLabel As String, ByVal modifiedBy As String, _
                                  ByVal approvedByLabel As String, ByVal approvedBy As String, _
                                  ByVal createdDateLabel As String, ByVal createdDate As Date, _
                                  ByVal modifiedDateLabel As String, ByVal modifiedDate As Date, _
                                  ByVal statusLabel As String, ByVal statusString As String, _
                                  ByVal PolicyVersion As String, ByVal tags As String)

        ' used for number version stuff
        Dim tableRowCount As Integer
        ' Four rows: version, created by, modified by and tag on the left, and created date,
        ' modified date, status and approved by on the right.
        tableRowCount = 4

        ' number of detailed columns of a table
        Const tableColCount As Integer = 4

        ' Writes into the same Tern1 document that the RunCompilation handler just filled.
        With _mainForm.Tern1

            .SetTerCursorPos(-1, 0, True)
            .SetTerCharStyle(2, True, True) 'bold on
            ' This heading is fixed English text, unlike the labels, which come from Terminology.
            .InsertTerText("This document is controlled" & vbCrLf & vbCrLf & vbNullChar, True)
            .SetTerCharStyle(2, False, True) 'bold off

            .SetTerCursorPos(-1, 0, True)
            ' The table is created at the cursor, which has just been moved to the end of the
            ' document.
            .TerCreateTable(tableRowCount, tableColCount, True)
            .TerSelectTable(0, True)
            .TerCellBorder2(4, 10, 10, 10, 10, False, True)

            ' Policy Version number
            .TerPosTable(-1, 0, 0, 0, True)
            ' TerPosTable moves to a cell by row and then column, both counted from zero. This
            ' cell is row 0, column 0, and its value goes to column 1.
            .InsertTerText("Version: ", True)
            .TerPosTable(-1, 0, 1, 0, True)
            .InsertTerText(PolicyVersion, True)

            ' created By
            .TerPosTable(-1, 1, 0, 0, True)
            .InsertTerText(createdByLabel & ": ", True)
            .TerPosTable(-1, 1, 1, 0, True)
            .InsertTerText(createdBy, True)

            ' Modified By
            .TerPosTable(-1, 2, 0, 0, True)
            .InsertTerText(modifiedByLabel & ": ", True)
            .TerPosTable(-1, 2, 1, 0, True)
            .InsertTerText(modifiedBy, True)

            ' Tag 
            .TerPosTable(-1, 3, 0, 0, True)
            .InsertTerText("Tag: ", True)
            .TerPosTable(-1, 3, 1, 0, True)
            .InsertTerText(tags, True)

            'created Dates
            .TerPosTable(-1, 0, 2, 0, True)
            .InsertTerText(createdDateLabel & ": ", True)
            .TerPosTable(-1, 0, 3, 0, True)
            ' Dates are written with the default DateTime.ToString format of the current culture.
            .InsertTerText(createdDate.ToString(), True)

            'Modified Dates
            .TerPosTable(-1, 1, 2, 0, True)
            .InsertTerText(modifiedDateLabel & ": ", True)
            .TerPosTable(-1, 1, 3, 0, True)
            .InsertTerText(modifiedDate.ToString(), True)

            'Status
            .TerPosTable(-1, 2, 2, 0, True)
            .InsertTerText(statusLabel & ":", True)
            .TerPosTable(-1, 2, 3, 0, True)
            .InsertTerText(statusString, True)

            'approved by
            .TerPosTable(-1, 3, 2, 0, True)
            .InsertTerText(approvedByLabel & ": ", True)
            .TerPosTable(-1, 3, 3, 0, True)
            .InsertTerText(approvedBy, True)

            'first label column
            .TerPosTable(-1, 0, 0, 0, True)
            ' Column formatting is applied after all cells are filled, so it covers the text
            ' already inserted. Label columns 0 and 2 become black, bold, 10 point.
            .TerSelectCol(True)
            .SetTerColor(System.Drawing.Color.Black, True)
            .SetTerCharStyle(2, True, True)
            .SetTerPointSize(10, True)

            'second label column
            .TerPosTable(-1, 0, 2, 0, True)
            .TerSelectCol(True)
            .SetTerColor(System.Drawing.Color.Black, True)
            .SetTerCharStyle(2, True, True)
            .SetTerPointSize(10, True)

            'first value column
            .TerPosTable(-1, 0, 1, 0, True)
            ' Value columns 1 and 3 get a fixed RGB colour and 9 point text, without bold.
            .TerSelectCol(True)
            .SetTerColor(System.Drawing.Color.FromArgb(31, 73, 125), True)
            .SetTerPointSize(9, True)

            'second value column
            .TerPosTable(-1, 0, 3, 0, True)
            .TerSelectCol(True)
            .SetTerColor(System.Drawing.Color.FromArgb(31, 73, 125), True)
            .SetTerPointSize(9, True)


            ' Returns the cursor to the end of the document so the page break in the handler lands
            ' after the table.
            .SetTerCursorPos(-1, 0, True)

        End With

    End Sub

    ''' <summary>
    ''' Prints the current Tern1 document to the PDF995 printer. The printer is directed through its
    ''' INI file to a new file in the temp folder. ExpFilePath is set before anything can fail, so
    ''' the caller can always try to delete it.
    ''' </summary>
    Private Function SaveReportAsPDF(ByRef ExpFilePath As String) As Boolean


        Try

            Dim filename As String
            ' A new GUID as the file name keeps each policy's PDF separate within a run.
            filename = Guid.NewGuid.ToString

            Dim tmpPath As String = My.Computer.FileSystem.SpecialDirectories.Temp

            ExpFilePath = tmpPath & "\" & filename & ".pdf"

            If System.IO.File.Exists(ExpFilePath) Then
                Kill(ExpFilePath)
            End If

            ' Checking for the existance of the setting file
            Dim INI_SETTING_FILEPATH As String = _mainForm.PDF995SettingsFile()
            Dim pathExists As Boolean = System.IO.File.Exists(INI_SETTING_FILEPATH)
            If (pathExists = False) Then
                ' The output location can only be set through this INI file. Without it the method
                ' reports the error and returns False.
                Throw New Exception("Setting file does not exist.")
            End If

            ' Writing the temporary path and file name  in to the setting file.

            INIAcc.INIWrite(INI_SETTING_FILEPATH, "Parameters", "Output File", ExpFilePath)
            INIAcc.INIWrite(INI_SETTING_FILEPATH, "Parameters", "Product Code", "YOUR_PDF995_PRODUCT_CODE")
            ' Along with the Output File entry above, these settings are written before printing,
            ' so the next job goes to ExpFilePath.
            INIAcc.INIWrite(INI_SETTING_FILEPATH, "Parameters", "Autolaunch", "0")

            Dim printer As New Printing.PrinterSettings
            Dim page As New Printing.PageSettings


            ' The printer is chosen by its name.
            printer.PrinterName = "PDF995"

            ' Every page is printed in portrait orientation.
            page.Landscape = False

            ' Setting Printer Settings
            _mainForm.Tern1.TerSetPrinter(printer, page, True)

            ' Printing the report. Passing False so that the printing process will take place silently
            If _mainForm.Tern1.TerPrint(False) Then

                ' The caller opens ExpFilePath right after this returns, so this waits until the
                ' printer has written it.
                CFileInfo.WaitUntilWritten(ExpFilePath)

                'The value will be true if all the above commands are executed successfully
                Return True

            Else

                ' The process hasn't been completed successfully
                Return False

            End If

        Catch ex As Exception

            ' An error here is shown and returned as False. It does not set isRuntimeError, so the
            ' loop goes on with an empty Content.
            MessageBox.Show(ex.Message, "Error in SaveReportAsPDF", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False

        End Try

    End Function

End Class
