Imports Microsoft.Office.Interop
Imports Crownwood.DotNetMagic.Controls
Imports System.IO
Public Class ExportData
    ''' <summary>
    ''' Set through the ExportPoliciesForm property. Every method here reaches the tree control, the
    ''' status list view and MainForm's data through it, so it must be assigned before Export or
    ''' ExportEx9 runs.
    ''' </summary>
    Private _exportPoliciesForm As ExportPoliciesForm
    ''' <summary>
    ''' Next free row on the table-of-contents sheet for the current-Excel path. Export sets it to 1
    ''' for the header, then to 3, and PrintNodeOntoSheet moves it down one row for each node that
    ''' has data.
    ''' </summary>
    Private _rowIndex As Integer
    ''' <summary>
    ''' Running table-of-contents row for the ExportEx9 path. It is kept apart from _rowIndex but
    ''' advances the same way, through PrintNodeOntoSheet9.
    ''' </summary>
    Private _rowIndex9 As Integer
    'Excel 2003(Ex11) variables
    Private _tocWS As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Policy sheet created most recently. Each new copy of the layout sheet is placed right after
    ''' it, so policy sheets follow tree order. While it is Nothing, the first copy is placed before
    ''' the index table sheet instead.
    ''' </summary>
    Private _ws As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Receives one row per exported policy: sheet name, PolicyTreeID, original node text when it
    ''' differs, and node type. It is made very hidden before saving.
    ''' </summary>
    Private _indexTableWS As Excel.Worksheet = Nothing
    ''' <summary>
    ''' The "WordLayout" template sheet. Its four embedded Word objects, in the order description,
    ''' purpose, scope, document, are what every policy sheet is copied from.
    ''' </summary>
    Private _defaultSheet1 As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Workbook opened from the temporary copy of the template. Every sheet reference above belongs
    ''' to it, and SaveAs writes it to the destination path.
    ''' </summary>
    Private _wb As Excel.Workbook = Nothing
    ''' <summary>
    ''' Excel instance started by Export. Quit is called on it only in the error path.
    ''' </summary>
    Private _exApp As Excel.Application = Nothing
    'Excel 97(Ex9) variables
    Private _tocWS9 As Old.Excel9.Interop.Worksheet = Nothing
    ''' <summary>
    ''' Ex9 counterpart of _ws: the last policy sheet, used to place the next copy after it.
    ''' </summary>
    Private _ws9 As Old.Excel9.Interop.Worksheet = Nothing
    Private _indexTableWS9 As Old.Excel9.Interop.Worksheet = Nothing
    Private _defaultSheet1_9 As Old.Excel9.Interop.Worksheet = Nothing
    Private _wb9 As Old.Excel9.Interop.Workbook = Nothing
    ''' <summary>
    ''' Excel instance started by ExportEx9. As in Export, Quit is called on it only when an
    ''' exception reaches the outer Catch.
    ''' </summary>
    Private _exApp9 As Old.Excel9.Interop.Application = Nothing
    ''' <summary>
    ''' Word application that owns the embedded document currently being filled. It is re-read from
    ''' each activated document so that its Selection can receive the paste.
    ''' </summary>
    Private _wordApp As Word.Application = Nothing
    Private _wordApp9 As Old.Word9.Interop.Application = Nothing
    ''' <summary>
    ''' Declared WithEvents so that _tempTern_MergeData handles MergeData for whichever control is
    ''' assigned here. PrintNodeOntoSheet assigns MainForm.TempTern, which hooks the handler before
    ''' any TerMergeFields call.
    ''' </summary>
    Private WithEvents _tempTern As SubSystems.TE.Tern
    ''' <summary>
    ''' Index table row counter shared by both export paths. It is reset to 0 before traversal and
    ''' incremented before each write, so the first policy lands in row 1, the second in row 2, and
    ''' so on.
    ''' </summary>
    Private _idxTblRowIndex As Integer

    ''' <summary>
    ''' Only a setter is offered. The form is injected once and then read by every export step.
    ''' </summary>
    Public WriteOnly Property ExportPoliciesForm() As ExportPoliciesForm
        Set(ByVal Value As ExportPoliciesForm)
            _exportPoliciesForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the template to a temporary .xls, opens it in Excel and checks for the four required
    ''' sheets. It then drops every other sheet, writes the table-of-contents header and walks the
    ''' tree, which adds TOC rows and policy sheets. Finally it hides the helper sheets, adds the
    ''' footer, protects all sheets and saves to destFilePath. It returns True on success. On any
    ''' exception it closes Excel, shows the message and returns False. The temporary file is
    ''' removed either way.
    ''' </summary>
    Public Function Export(ByVal destFilePath As String) As Boolean
        Dim fileExName As String = String.Empty
        Dim rng As Excel.Range = Nothing
        Dim lvItem As ListViewItem
        Dim indexTableWS As Excel.Worksheet = Nothing

        Try
            ' Swaps the form's label for the status list. Each phase adds a row that goes from
            ' Queued to In progress to Completed.
            _exportPoliciesForm.Label1.Visible = False
            _exportPoliciesForm.ExportItemListView.Visible = True
            _exportPoliciesForm.ExportItemListView.Items.Clear()

            'report status in the list view
            lvItem = _exportPoliciesForm.ExportItemListView.Items.Add("Starting...")
            lvItem.SubItems.Add("Queued")
            lvItem.Selected = True
            lvItem.EnsureVisible()
            lvItem.SubItems(1).Text = "In progress"
            ' Refresh repaints the list at once, because the long Excel calls that follow would
            ' otherwise delay the repaint.
            _exportPoliciesForm.ExportItemListView.Refresh()

            ' A fresh GUID names the temporary copy, so repeated exports never collide and the
            ' template next to the executable is never opened or changed.
            fileExName = Guid.NewGuid.ToString
            ' The template is looked up as export.dat in the startup folder. Without it the export
            ' stops before Excel is started.
            If Not IO.File.Exists(IO.Path.Combine(Application.StartupPath, "export.dat")) Then
                Throw New Exception("Excel template file does not exist!")
            End If
            'copy the template file, as a *.xls Excel workbook, into the temporary directory
            IO.File.Copy(IO.Path.Combine(Application.StartupPath, "export.dat"), _
            My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls", True)

            'create a new Excel application object.
            _exApp = New Excel.ApplicationClass()
            ' FileValidation is set only when excelVersion is 3. Skipping validation lets Excel
            ' open the copied template without running its file validation first.
            If excelVersion = 3 Then
                _exApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
            End If

            'create a new (surrogate) Excel workbook object and load the temporary *.xls file as a workbook (a workbook wrapper for that 'surrogate' Excel workbook object) object
            _wb = _exApp.Workbooks.Open(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls", False)

            'As _tocWS will be the foundation of Export, if we can't get its reference, then throw a exception to terminate the whole process
            Try
                ' Each required template sheet is fetched by name. A missing sheet makes Item
                ' throw, and the rethrown exception ends the whole export through the outer Catch.
                _defaultSheet1 = _wb.Worksheets.Item("WordLayout")
            Catch ex As Exception
                Throw New Exception
            End Try
            Try
                _tocWS = _wb.Worksheets.Item("Table of Content")
            Catch ex As Exception
                Throw New Exception
            End Try
            Try
                _indexTableWS = _wb.Worksheets.Item("IndexTable")
            Catch ex As Exception
                Throw New Exception
            End Try
            Dim t_nameWS As Excel.Worksheet
            Try
                t_nameWS = _wb.Worksheets.Item("Product Name")
                ' The "Product Name" sheet is kept in the workbook but made very hidden, so it
                ' cannot be unhidden from Excel's own Unhide command.
                t_nameWS.Visible = Excel.XlSheetVisibility.xlSheetVeryHidden
            Catch ex As Exception
                Throw New Exception
            End Try

            'Delete all worksheets except "_tocWS" and "indexTableWS"
            If Not WorkSheet.DeleteTheOthersPermanently(_wb) Then
                ' A False result from the sheet clean-up aborts the export before anything is
                ' written.
                Throw New Exception
            End If

            ' The header goes in row 1, column 2, widened to 20 like every TOC cell. The step of 2
            ' leaves row 2 blank, so the first node is written in row 3.
            _rowIndex = 1
            'insert into current sheet
            rng = _tocWS.Cells(_rowIndex, 2)
            rng.Value = "Table of Content"
            rng.ColumnWidth = 20
            _rowIndex += 2

            ' Marks the Starting row complete before the per-policy rows are added.
            lvItem.SubItems(1).Text = "Completed"
            _exportPoliciesForm.ExportItemListView.Refresh()

            _idxTblRowIndex = 0
            ' Called with no node, so traversal begins at the tree's root nodes and uses the
            ' current-Excel writer.
            TraverseTreeControlToExport()

            lvItem = _exportPoliciesForm.ExportItemListView.Items.Add("Ending...")
            lvItem.SubItems.Add("Queued")
            lvItem.Selected = True
            lvItem.EnsureVisible()
            lvItem.SubItems(1).Text = "In progress"
            _exportPoliciesForm.ExportItemListView.Refresh()

            ' The index table and layout sheets are hidden only after traversal, because
            ' PrintNodeOntoSheet copies the layout sheet and writes the index table while
            ' traversing.
            _indexTableWS.Visible = Excel.XlSheetVisibility.xlSheetVeryHidden
            _defaultSheet1.Visible = Excel.XlSheetVisibility.xlSheetVeryHidden

            ' The footer goes five rows below the next free TOC row. For example, with 10 nodes
            ' written to rows 3 to 12, _rowIndex is 13 and the footer lands in row 18, leaving
            ' rows 13 to 17 empty.
            rng = _tocWS.Cells(_rowIndex + 5, 1)
            rng.Value = "Copyright BRADANOR Business Systems All rights reserved worldwide"
            rng.Font.Name = "Arial"
            rng.Font.Size = 9
            rng.Font.Italic = True
            ' Selecting the TOC sheet before saving makes it the sheet shown when the workbook is
            ' opened. Tabs are switched on so the hidden-free policy sheets can also be reached
            ' directly.
            _tocWS.Select()
            _wb.Windows(1).DisplayWorkbookTabs = True

            ' Any existing file at the destination is deleted first, so SaveAs finds no file at
            ' that path.
            If File.Exists(destFilePath) Then
                Kill(destFilePath)
            End If

            ' Protection is applied after all content is written and after the helper sheets are
            ' hidden. The embedded objects were unlocked earlier in PrintNodeOntoSheet.
            Call WorkSheet.ProtectAllMSExcelWorkSheets(_wb)

            _wb.SaveAs(destFilePath)

            lvItem.SubItems(1).Text = "Completed"
            _exportPoliciesForm.ExportItemListView.Refresh()

            Return True
        Catch ex As Exception
            ' Either object may still be Nothing if the failure came before Excel started or
            ' before the workbook opened, hence the checks.
            If Not _wb Is Nothing Then
                _wb.Close()
            End If
            If Not _exApp Is Nothing Then
                _exApp.Quit()
            End If
            MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' Runs on success and on failure: removes the temporary copy, waits three seconds,
            ' then hands over to the form's KillWordAndExcelProcess.
            If IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls") Then
                Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls")
            End If
            Threading.Thread.Sleep(3000)
            _exportPoliciesForm.KillWordAndExcelProcess()
        End Try
    End Function

    ''' <summary>
    ''' Same flow as Export, but through the Excel 9 and Word 9 interop types and their own fields
    ''' (_wb9, _tocWS9, _rowIndex9 and so on). Unlike Export, it sets no FileValidation mode. A
    ''' maintainer changing one path should usually change the other to match.
    ''' </summary>
    Public Function ExportEx9(ByVal destFilePath As String) As Boolean
        Dim fileExName As String
        Dim indexTableWS As Old.Excel9.Interop.Worksheet = Nothing
        Dim rng As Old.Excel9.Interop.Range = Nothing
        Dim lvItem As ListViewItem

        Try
            _exportPoliciesForm.Label1.Visible = False
            _exportPoliciesForm.ExportItemListView.Visible = True
            _exportPoliciesForm.ExportItemListView.Items.Clear()

            'report status in the list view
            lvItem = _exportPoliciesForm.ExportItemListView.Items.Add("Starting...")
            lvItem.SubItems.Add("Queued")
            lvItem.Selected = True
            lvItem.EnsureVisible()
            lvItem.SubItems(1).Text = "In progress"
            _exportPoliciesForm.ExportItemListView.Refresh()

            fileExName = Guid.NewGuid.ToString
            If Not IO.File.Exists(IO.Path.Combine(Application.StartupPath, "export.dat")) Then
                Throw New Exception("Excel template file does not exist!")
            End If
            'copy the template file, as a *.xls Excel workbook, into the temporary directory
            IO.File.Copy(IO.Path.Combine(Application.StartupPath, "export.dat"), _
            My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls", True)

            'create a new Excel application object.
            _exApp9 = New Old.Excel9.Interop.ApplicationClass()

            'create a new (surrogate) Excel workbook object and load the temporary *.xls file as a workbook (a workbook wrapper for that 'surrogate' Excel workbook object) object
            _wb9 = _exApp9.Workbooks.Open(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls", False)
            'As _tocWS will be the foundation of Export, if we can't get its reference, then throw a exception to terminate the whole process
            Try
                ' As in Export, each template sheet must exist. Otherwise the plain exception
                ' thrown here ends the export through the outer Catch.
                _defaultSheet1_9 = _wb9.Worksheets.Item("WordLayout")
            Catch ex As Exception
                Throw New Exception
            End Try
            Try
                _tocWS9 = _wb9.Worksheets.Item("Table of Content")
            Catch ex As Exception
                Throw New Exception
            End Try
            Try
                _indexTableWS9 = _wb9.Worksheets.Item("IndexTable")
            Catch ex As Exception
                Throw New Exception
            End Try
            Dim t_nameWS As Old.Excel9.Interop.Worksheet
            Try
                t_nameWS = _wb9.Worksheets.Item("Product Name")
                t_nameWS.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden
            Catch ex As Exception
                Throw New Exception
            End Try

            'Delete all worksheets except "_tocWS" and "indexTableWS"
            If Not WorkSheet.DeleteTheOthersPermanently(_wb9) Then
                ' A False result from the sheet clean-up aborts the export before the TOC is
                ' written.
                Throw New Exception
            End If

            ' Header in row 1, column 2, with the first node row at 3, the same as the
            ' current-Excel path.
            _rowIndex9 = 1
            'insert into current sheet
            rng = _tocWS9.Cells(_rowIndex9, 2)
            rng.Value = "Table of Content"
            rng.ColumnWidth = 20
            _rowIndex9 += 2

            lvItem.SubItems(1).Text = "Completed"
            _exportPoliciesForm.ExportItemListView.Refresh()

            _idxTblRowIndex = 0
            ' The first optional argument is left out, so traversal starts at the root nodes. True
            ' routes every checked node to PrintNodeOntoSheet9.
            TraverseTreeControlToExport(, True)

            lvItem = _exportPoliciesForm.ExportItemListView.Items.Add("Ending...")
            lvItem.SubItems.Add("Queued")
            lvItem.Selected = True
            lvItem.EnsureVisible()
            lvItem.SubItems(1).Text = "In progress"
            _exportPoliciesForm.ExportItemListView.Refresh()

            ' Hidden only after traversal has finished copying the layout sheet and filling the
            ' index table.
            _indexTableWS9.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden
            _defaultSheet1_9.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden

            ' Footer five rows below the next free TOC row, the same spacing as in Export.
            rng = _tocWS9.Cells(_rowIndex9 + 5, 1)
            rng.Value = "Copyright BRADANOR Business Systems All rights reserved worldwide"
            rng.Font.Name = "Arial"
            rng.Font.Size = 9
            rng.Font.Italic = True
            _tocWS9.Select()
            _wb9.Windows(1).DisplayWorkbookTabs = True

            ' Clears the destination so SaveAs can write a new file there.
            If File.Exists(destFilePath) Then
                Kill(destFilePath)
            End If

            Call WorkSheet.ProtectAllMSExcelWorkSheets(_wb9)

            _wb9.SaveAs(destFilePath)

            lvItem.SubItems(1).Text = "Completed"
            _exportPoliciesForm.ExportItemListView.Refresh()

            Return True
        Catch ex As Exception
            ' Closes whatever part of the Excel 9 session exists. Then it reports the error and
            ' returns False.
            If Not _wb9 Is Nothing Then
                _wb9.Close()
            End If
            If Not _exApp9 Is Nothing Then
                _exApp9.Quit()
            End If
            MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' The temporary copy is deleted and the form's cleanup runs whether the export
            ' succeeded or not.
            If IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls") Then
                Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileExName & ".xls")
            End If
            Threading.Thread.Sleep(3000)
            _exportPoliciesForm.KillWordAndExcelProcess()
        End Try
    End Function

    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order walk: each node is written before its children, which gives the TOC
    ''' its tree order. With pNode Nothing it iterates the control's root nodes, otherwise pNode's
    ''' children. isEx9 is passed down unchanged so a whole run uses one writer.
    ''' </summary>
    Private Sub TraverseTreeControlToExport(Optional ByVal pNode As Node = Nothing, Optional ByVal isEx9 As Boolean = False)
        Dim childNode As Node
        If pNode Is Nothing Then
            For nodeNdx As Integer = 0 To _exportPoliciesForm.TreeControl1.Nodes.Count - 1
                childNode = _exportPoliciesForm.TreeControl1.Nodes.Item(nodeNdx)
                ' Only checked nodes are written, but the recursion below still runs for unchecked
                ' ones. A checked child under an unchecked parent is therefore still exported.
                If childNode.Checked Then
                    If isEx9 Then
                        PrintNodeOntoSheet9(childNode)
                    Else
                        PrintNodeOntoSheet(childNode)
                    End If
                End If
                ' Recursion into every node keeps _rowIndex and _idxTblRowIndex growing in visit
                ' order across the whole tree.
                TraverseTreeControlToExport(childNode, isEx9)
            Next
        Else
            For nodeNdx As Integer = 0 To pNode.Nodes.Count - 1
                childNode = pNode.Nodes.Item(nodeNdx)
                If childNode.Checked Then
                    If isEx9 Then
                        PrintNodeOntoSheet9(childNode)
                    Else
                        PrintNodeOntoSheet(childNode)
                    End If
                End If
                TraverseTreeControlToExport(childNode, isEx9)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one checked node into the current-Excel workbook. Any node with data gets a TOC row,
    ''' indented by depth. A node of type Policy also gets a hyperlink, its own copy of the layout
    ''' sheet with four Word objects filled from TE, and an index table row. Errors are shown and
    ''' swallowed, so traversal continues with the next node.
    ''' </summary>
    Private Sub PrintNodeOntoSheet(ByVal treeNode As Node)
        Dim nodeInfo As PolicyTree.TNodeInfo
        Dim rng As Excel.Range 'an up-casting
        Dim row As DataRow
        Dim jointTblRows() As DataRow
        Dim t_stn As String
        Dim t_pSelStn As String
        Dim lvItem As ListViewItem
        Dim oleObj_1 As Excel.OLEObject
        Dim oleObj_2 As Excel.OLEObject
        Dim oleObj_3 As Excel.OLEObject
        Dim oleObj_4 As Excel.OLEObject
        Dim t_ItemShape_1 As Excel.Shape
        Dim t_ItemShape_2 As Excel.Shape
        Dim t_ItemShape_3 As Excel.Shape
        Dim t_ItemShape_4 As Excel.Shape
        Dim t_nWordCnt As Integer
        Dim thisWordDoc As Word.Document = Nothing

        Try
            nodeInfo = CType(treeNode.Tag, PolicyTree.TNodeInfo)
            ' Looks the node up in the joined table by PolicyTreeID. Only the first matching row
            ' is used.
            jointTblRows = _exportPoliciesForm.MainForm.PolicyTree.JointDt.Select("PolicyTreeID = " & nodeInfo.PolicyTreeID)
            ' A node with no matching row is skipped entirely: no TOC row, no sheet and no index
            ' entry.
            If jointTblRows.GetLength(0) > 0 Then
                row = jointTblRows(0)

                t_stn = treeNode.Text
                ' t_pSelStn keeps the text as shown in the tree. t_stn is the name handed to
                ' GetTheRightWSName for use as the sheet name and hyperlink target.
                t_pSelStn = t_stn
                'use two(2) columns, cause we use a 20-widthed column to provide a 'Level-Layer' for hyperlink,
                'it's the same we ever experienced that the hyperlink cell should start with a higher column
                If Not WorkSheet.GetTheRightWSName(_wb, t_stn) Then
                    Throw New Exception
                End If
                ' The column is Depth + 1. For example, a node at Depth 1 goes in column B, and
                ' its child at Depth 2 in column C on the next row. Each such column is widened to
                ' 20.
                rng = _tocWS.Cells(_rowIndex, row("Depth") + 1)
                rng.Value = t_pSelStn
                rng.ColumnWidth = 20
                _rowIndex += 1

                'only export "policies" (a folder still
                ' not allowed to be created if this folder only contains another folder(s), but let virture folder go)
                If String.Compare(nodeInfo.NodeType, EnumNodeType.Policy.ToString, True) = 0 Then
                    ' A per-policy status row is added only for Policy nodes. Folders get just
                    ' their TOC line.
                    lvItem = _exportPoliciesForm.ExportItemListView.Items.Add(treeNode.Text)
                    lvItem.SubItems.Add("Queued")
                    lvItem.Selected = True
                    lvItem.EnsureVisible()
                    lvItem.SubItems(1).Text = "In progress"
                    _exportPoliciesForm.ExportItemListView.Refresh()

                    ' The link points inside the workbook to cell A1 of the policy sheet. The name
                    ' is quoted, so a name with spaces such as Leave Policy yields 'Leave
                    ' Policy'!A1. The sheet is created right after this line under the same t_stn.
                    _tocWS.Hyperlinks.Add(rng, "", "'" & t_stn & "'" & "!A1", , t_pSelStn)

                    ' The first policy sheet is copied before the index table sheet. Later ones
                    ' are copied after the previous policy sheet, so sheets stay in traversal
                    ' order ahead of the index table.
                    If Not (_ws Is Nothing) Then
                        _defaultSheet1.Copy(, _ws)
                    Else
                        _defaultSheet1.Copy(_indexTableWS)
                    End If
                    ' Copy with a Before or After target makes the new sheet the active one, which
                    ' is how its reference is obtained here.
                    _ws = CType(_wb.ActiveSheet, Excel.Worksheet)
                    _ws.Name = t_stn
                    ' These window settings apply to the active sheet, which is the policy sheet
                    ' just copied.
                    _wb.Windows(1).DisplayGridlines = False
                    _wb.Windows(1).DisplayHeadings = False
                    ' Inserts TE.NET document into worksheet

                    _tempTern = _exportPoliciesForm.MainForm.TempTern
                    ' Clears the control first, so a DBNull field does not leave the previous
                    ' section's content behind.
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    ' The word count decides the branch below. A null field, or content with no
                    ' words, counts as 0.
                    If Not IsDBNull(row("Description")) Then
                        _tempTern.Data = CType(row("Description"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    ' An empty section still gets a document: the control is reset to position 0,0
                    ' at 11 points and command 763 is issued four times instead of merging.
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        ' Non-empty content has its merge fields filled. For each field, TE raises
                        ' MergeData, which _tempTern_MergeData answers.
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    ' The Shapes and OLEObjects indexes 1 to 4 assume the copied layout sheet
                    ' holds exactly the template's four Word objects in description, purpose,
                    ' scope, document order.
                    t_ItemShape_1 = CType(_ws.Shapes.Item(1), Excel.Shape) '(1 of Insert RTF)
                    oleObj_1 = CType(_ws.OLEObjects(1), Excel.OLEObject)

                    ' Unlocked so the embedded document stays editable after
                    ' ProtectAllMSExcelWorkSheets protects the sheet, because Locked applies only
                    ' on protected sheets.
                    oleObj_1.Locked = False
                    ' The Open verb activates the embedded Word document, after which its Object
                    ' can be cast to a Word Document and driven directly.
                    oleObj_1.Verb(Excel.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_1.Object, Microsoft.Office.Interop.Word.Document)

                    ' The owning Word application is taken from the activated document, because
                    ' the paste target is that application's current Selection.
                    _wordApp = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    Dim wordSelection As Word.Selection = _wordApp.Selection
                    ' The copy runs after Data has been set and merged, so the clipboard holds
                    ' this section's final content.
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    ' Pastes into the embedded document at the selection made by
                    ' thisWordDoc.Select().
                    wordSelection.Paste()
                    ' Closing the activated document ends the open-verb session before the next
                    ' object is opened.
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()
                    ' Purpose section: the same load, count, empty-or-merge steps as Description,
                    ' feeding the second embedded object.
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Purpose")) Then
                        _tempTern.Data = CType(row("Purpose"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    ' Second shape and OLE object of the copied layout sheet.
                    t_ItemShape_2 = CType(_ws.Shapes.Item(2), Excel.Shape)
                    oleObj_2 = CType(_ws.OLEObjects(2), Excel.OLEObject)
                    oleObj_2.Locked = False
                    oleObj_2.Verb(Excel.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_2.Object, Microsoft.Office.Interop.Word.Document)
                    _wordApp = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Stacks the purpose object below the description object: 40 points from the
                    ' top, plus the first object's height, plus a 10-point gap. For example, a
                    ' description 200 points high puts the purpose object at Top 250. Shape and
                    ' OLE object are both moved so they stay together.
                    t_ItemShape_2.Top = 40 + oleObj_1.Height + 10
                    oleObj_2.Top = 40 + oleObj_1.Height + 10
                    ' Closed before the next section is loaded into the same TE control.
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()

                    ' Scope section, third embedded object, built the same way.
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Scope")) Then
                        _tempTern.Data = CType(row("Scope"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    t_ItemShape_3 = CType(_ws.Shapes.Item(3), Excel.Shape)
                    oleObj_3 = CType(_ws.OLEObjects(3), Excel.OLEObject)
                    oleObj_3.Locked = False
                    oleObj_3.Verb(Excel.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_3.Object, Microsoft.Office.Interop.Word.Document)
                    _wordApp = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Third object: the top offset plus both earlier heights and two gaps. For
                    ' example, with heights 200 and 150, Top = 40 + 200 + 10 + 150 + 10 = 410.
                    t_ItemShape_3.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10
                    oleObj_3.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()

                    ' Document section, fourth and last embedded object.
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Document")) Then
                        _tempTern.Data = CType(row("Document"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    t_ItemShape_4 = CType(_ws.Shapes.Item(4), Excel.Shape)
                    oleObj_4 = CType(_ws.OLEObjects(4), Excel.OLEObject)
                    oleObj_4.Locked = False
                    oleObj_4.Verb(Excel.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_4.Object, Microsoft.Office.Interop.Word.Document)
                    _wordApp = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Fourth object below the first three. Continuing the example with a scope 100
                    ' points high: 410 + 100 + 10 = 520.
                    t_ItemShape_4.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10 + oleObj_3.Height + 10
                    oleObj_4.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10 + oleObj_3.Height + 10
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()
                    ' Widths are set only after all four are filled and positioned. The Top values
                    ' above depend only on heights.
                    oleObj_1.Width = 500
                    oleObj_2.Width = 500
                    oleObj_3.Width = 500
                    oleObj_4.Width = 500

                    ' Pre-increment: the first policy of a run writes row 1.
                    _idxTblRowIndex = _idxTblRowIndex + 1
                    rng = _indexTableWS.Cells(_idxTblRowIndex, 1)
                    ' Column 1 holds the final sheet name, and column 2 holds the PolicyTreeID
                    ' that links the sheet back to the tree.
                    rng.Value = t_stn
                    rng = _indexTableWS.Cells(_idxTblRowIndex, 2)
                    rng.Value = row("PolicyTreeID")
                    ' Column 3 is written only when the sheet name differs from the node text.
                    ' Otherwise it stays empty.
                    If t_pSelStn <> t_stn Then
                        rng = _indexTableWS.Cells(_idxTblRowIndex, 3)
                        rng.Value = t_pSelStn
                    End If
                    rng = _indexTableWS.Cells(_idxTblRowIndex, 4)
                    ' Column 4 holds the node type from the joined row.
                    rng.Value = row("NodeType")

                    ' Reached only when all four sections were inserted without an exception.
                    lvItem.SubItems(1).Text = "Completed"
                    _exportPoliciesForm.ExportItemListView.Refresh()
                End If
            End If
        Catch ex As Exception
            ' The error is reported here and not rethrown. Export keeps walking the tree and still
            ' saves, without this node's remaining content.
            MessageBox.Show(ex.Message, "Error in PrintNodeOntoSheet", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Excel 9 version of PrintNodeOntoSheet, with the same TOC row, hyperlink, sheet copy, four
    ''' Word sections and index table row. It uses the _9 fields and Word 9 types, and it positions
    ''' only the OLE objects, not separate Shape objects.
    ''' </summary>
    Private Sub PrintNodeOntoSheet9(ByVal treeNode As Node)
        Dim nodeInfo As PolicyTree.TNodeInfo
        Dim rng As Old.Excel9.Interop.Range 'an up-casting
        Dim row As DataRow
        Dim jointTblRows() As DataRow
        Dim t_stn As String
        Dim t_pSelStn As String
        Dim lvItem As ListViewItem
        Dim oleObj_1 As Old.Excel9.Interop.OLEObject
        Dim oleObj_2 As Old.Excel9.Interop.OLEObject
        Dim oleObj_3 As Old.Excel9.Interop.OLEObject
        Dim oleObj_4 As Old.Excel9.Interop.OLEObject
        Dim t_nWordCnt As Integer
        Dim thisWordDoc As Old.Word9.Interop.Document = Nothing

        Try
            nodeInfo = CType(treeNode.Tag, PolicyTree.TNodeInfo)
            ' Only the first row matching the node's PolicyTreeID is used. With no match, the node
            ' is skipped.
            jointTblRows = _exportPoliciesForm.MainForm.PolicyTree.JointDt.Select("PolicyTreeID = " & nodeInfo.PolicyTreeID)
            If jointTblRows.GetLength(0) > 0 Then
                row = jointTblRows(0)

                t_stn = treeNode.Text
                ' t_pSelStn keeps the tree text. Index table column 3 records it when the sheet
                ' name t_stn ends up different.
                t_pSelStn = t_stn
                'use two(2) columns, cause we use a 20-widthed column to provide a 'Level-Layer' for hyperlink,
                'it's the same we ever experienced that the hyperlink cell should start with a higher column
                If Not WorkSheet.GetTheRightWSName(_wb9, t_stn) Then
                    Throw New Exception
                End If
                ' TOC column is Depth + 1. For example, Depth 1 writes column B.
                rng = _tocWS9.Cells(_rowIndex9, row("Depth") + 1)
                rng.Value = t_pSelStn
                rng.ColumnWidth = 20
                _rowIndex9 += 1

                'only export "policies" (a folder still
                ' not allowed to be created if this folder only contains another folder(s), but let virture folder go)
                If String.Compare(nodeInfo.NodeType, EnumNodeType.Policy.ToString, True) = 0 Then
                    lvItem = _exportPoliciesForm.ExportItemListView.Items.Add(treeNode.Text)
                    lvItem.SubItems.Add("Queued")
                    lvItem.Selected = True
                    lvItem.EnsureVisible()
                    lvItem.SubItems(1).Text = "In progress"
                    _exportPoliciesForm.ExportItemListView.Refresh()

                    ' Internal link to A1 of the sheet created next, with the name quoted so
                    ' spaces are allowed.
                    _tocWS9.Hyperlinks.Add(rng, "", "'" & t_stn & "'" & "!A1", , t_pSelStn)

                    ' First policy sheet goes before the index table. Each later one goes after
                    ' the previous policy sheet.
                    If Not (_ws9 Is Nothing) Then
                        _defaultSheet1_9.Copy(, _ws9)
                    Else
                        _defaultSheet1_9.Copy(_indexTableWS9)
                    End If
                    ' The copied sheet becomes active, so ActiveSheet returns it.
                    _ws9 = CType(_wb9.ActiveSheet, Old.Excel9.Interop.Worksheet)
                    _ws9.Name = t_stn
                    _wb9.Windows(1).DisplayGridlines = False
                    _wb9.Windows(1).DisplayHeadings = False
                    ' Inserts TE.NET document into worksheet

                    _tempTern = _exportPoliciesForm.MainForm.TempTern
                    ' Cleared first, so a null field cannot carry over the previous section's
                    ' text.
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Description")) Then
                        _tempTern.Data = CType(row("Description"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    ' With no words, an 11-point empty document built by the four 763 commands is
                    ' inserted instead of merged content.
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    ' Assumes the copied layout sheet's four OLE objects are in description,
                    ' purpose, scope, document order.
                    oleObj_1 = CType(_ws9.OLEObjects(1), Old.Excel9.Interop.OLEObject)

                    oleObj_1.Locked = False
                    ' Activates the embedded Word 9 document so Object can be cast and its
                    ' application's Selection used.
                    oleObj_1.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_1.Object, Old.Word9.Interop.Document)

                    _wordApp9 = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    Dim wordSelection As Old.Word9.Interop.Selection = _wordApp9.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    ' Pastes the TE clipboard content into the activated document. Closing it and
                    ' clearing the clipboard follow, before the next section.
                    wordSelection.Paste()
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()
                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Purpose")) Then
                        _tempTern.Data = CType(row("Purpose"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    oleObj_2 = CType(_ws9.OLEObjects(2), Old.Excel9.Interop.OLEObject)
                    oleObj_2.Locked = False
                    oleObj_2.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_2.Object, Old.Word9.Interop.Document)
                    _wordApp9 = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp9.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Only the OLE object is moved in this path: 40 + the first object's height +
                    ' 10. For example, 200 gives 250.
                    oleObj_2.Top = 40 + oleObj_1.Height + 10
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()

                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Scope")) Then
                        _tempTern.Data = CType(row("Scope"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    oleObj_3 = CType(_ws9.OLEObjects(3), Old.Excel9.Interop.OLEObject)
                    oleObj_3.Locked = False
                    oleObj_3.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_3.Object, Old.Word9.Interop.Document)
                    _wordApp9 = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp9.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Below the first two objects. Heights 200 and 150 give 410.
                    oleObj_3.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()

                    _tempTern.Data = String.Empty
                    t_nWordCnt = 0
                    If Not IsDBNull(row("Document")) Then
                        _tempTern.Data = CType(row("Document"), String)
                        t_nWordCnt = _tempTern.TerGetWordCount(1)
                    End If
                    If t_nWordCnt = 0 Then
                        _tempTern.Data = String.Empty
                        _tempTern.SetTerCursorPos(0, 0, True)
                        _tempTern.SetTerPointSize(11, True)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                        _tempTern.TerCommand(763)
                    Else
                        _tempTern.TerMergeFields("MergeFields", "MergeData", True)
                    End If
                    oleObj_4 = CType(_ws9.OLEObjects(4), Old.Excel9.Interop.OLEObject)
                    oleObj_4.Locked = False
                    oleObj_4.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen)
                    thisWordDoc = CType(oleObj_4.Object, Old.Word9.Interop.Document)
                    _wordApp9 = thisWordDoc.Application
                    'Make sure this word document active (while the file instance may not 'active' if we are clicking the
                    'Excel's others worksheets, but thisWordDoc objectdoesn 't know that as there may be not or now yet
                    'TE's OnDocumentWindowActivate() event fired, so we ensure the relative TE control's clickable status
                    'to be true
                    thisWordDoc.Select()
                    ' Copy the Word document to the exported workbook
                    wordSelection = _wordApp9.Selection
                    _tempTern.TerCommand(625) '"TetcmdOleCopy"
                    _tempTern.TerCommand(629) '"TetmsgOleInsertLink"
                    wordSelection.Paste()
                    ' Below the first three. Adding a third height of 100 gives 520.
                    oleObj_4.Top = 40 + oleObj_1.Height + 10 + oleObj_2.Height + 10 + oleObj_3.Height + 10
                    thisWordDoc.Close()
                    thisWordDoc = Nothing
                    'clear OLE object instances from clipboard
                    My.Computer.Clipboard.Clear()
                    ' Update display

                    System.Windows.Forms.Application.DoEvents()
                    ' Widths are fixed after all four objects are filled.
                    oleObj_1.Width = 500
                    oleObj_2.Width = 500
                    oleObj_3.Width = 500
                    oleObj_4.Width = 500

                    ' Same shared counter as the current-Excel path, pre-incremented so writes
                    ' start at row 1.
                    _idxTblRowIndex = _idxTblRowIndex + 1
                    rng = _indexTableWS9.Cells(_idxTblRowIndex, 1)
                    rng.Value = t_stn
                    rng = _indexTableWS9.Cells(_idxTblRowIndex, 2)
                    rng.Value = row("PolicyTreeID")
                    If t_pSelStn <> t_stn Then
                        rng = _indexTableWS9.Cells(_idxTblRowIndex, 3)
                        rng.Value = t_pSelStn
                    End If
                    rng = _indexTableWS9.Cells(_idxTblRowIndex, 4)
                    rng.Value = row("NodeType")

                    ' Marked completed only if every step above ran without an exception.
                    lvItem.SubItems(1).Text = "Completed"
                    _exportPoliciesForm.ExportItemListView.Refresh()
                End If
            End If
        Catch ex As Exception
            ' Reported and swallowed, so the traversal and the final save still proceed.
            MessageBox.Show(ex.Message, "Error in PrintNodeOntoSheet", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Answers TE's request for a merge field's value during TerMergeFields. A recognised name gets
    ''' data filled from the details tables and returns True. Any other field returns False, and
    ''' data is not touched.
    ''' </summary>
    Private Function _tempTern_MergeData(ByVal Sender As System.Object, ByVal name As String, ByRef data As String) As Boolean Handles _tempTern.MergeData
        ' Field names are matched without regard to case through ToUpper. For example, CompanyName
        ' and companyname both match here.
        If name.ToUpper = "COMPANYNAME" Then
            If _
                _exportPoliciesForm.MainForm.ActivationInst.MyProdInfo.CurProdEdition = _
                BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                ' In the Consultant edition, COMPANYNAME is the consultant's ConLong. Other
                ' editions use the company's BusiEntityName. Either way, the first row of the
                ' table must exist.
                data = CType(GINIConsultantDetailsDtTable.Rows(0)("ConLong"), String)
            Else
                data = CType(GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"), String)
            End If
            Return True
        ElseIf name.ToUpper = "CLIENTCOMPANYNAME" Then
            If _
                _exportPoliciesForm.MainForm.ActivationInst.MyProdInfo.CurProdEdition = _
                BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                ' In the Consultant edition, CLIENTCOMPANYNAME is the client's BusiEntityName. In
                ' other editions it is the same company name as COMPANYNAME.
                data = CType(PMClientDetailsDtTable.Rows(0)("BusiEntityName"), String)
            Else
                data = CType(GINICompanyDetailsDtTable.Rows(0)("BusiEntityName"), String)
            End If
            Return True
        Else
            ' Returning False leaves unknown fields for TE to handle.
            Return False
        End If
    End Function
End Class
