Imports System.IO
Imports xls = Microsoft.Office.Interop.Excel
Imports word = Microsoft.Office.Interop.Word
Imports xls97 = Old.Excel9.Interop
Imports word97 = Old.Word9.Interop


''' <summary>
''' Runs a three-page import wizard. Page 0 picks and checks the workbook, page 1 lists the queued
''' items and runs the import, and page 2 is a busy page shown while long steps run. What the user
''' chose between pages is kept in the two grids' rows and their ItemInfo tags.
''' </summary>
Public Class ImportPoliciesForm
    Private _isFormLoaded As Boolean
    ''' <summary>
    ''' Path of the workbook last loaded into the grids. Timer2_Tick compares it with the text box
    ''' so the same file is not reloaded, and Import passes it on to ImportData. It is cleared when
    ''' loading fails so the same path can be tried again.
    ''' </summary>
    Private _impXlsFilePath As String
    ''' <summary>
    ''' DataGridView1 column widths, captured in Load after DPI scaling.
    ''' </summary>
    Private _dataGridView1_Col1_width As Integer
    Private _dataGridView1_Col2_width As Integer
    ''' <summary>
    ''' The owning main form supplies the product title for message boxes and PMFile.Database for
    ''' the policy tree lookup. It must be set before Timer3 fires or any file is loaded.
    ''' </summary>
    Private _mainForm As MainForm
    Public Property MainForm() As MainForm
        Get
            Return _mainForm
        End Get
        Set(ByVal newValue As MainForm)
            _mainForm = newValue
        End Set
    End Property
    ''' <summary>
    ''' Set once InitWordApp completes, so Word is started at most once per form however many times
    ''' Next is pressed.
    ''' </summary>
    Private _wordAppInitialized As Boolean

    ''' <summary>
    ''' Selects a wizard page by index. Because the tabs are hidden, this property and the buttons
    ''' are the only ways pages change, and SelectionChanged updates the buttons to match.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex As Integer
        Set(ByVal value As Integer)
            TabControl1.SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Per-item data carried in grid row tags and then in ImportItemListView item tags. Being a
    ''' structure, each assignment to a Tag boxes a copy, so the loaders can reuse one variable for
    ''' every row.
    ''' </summary>
    Public Structure ItemInfo
        Public ItemID As Integer
        Public WSName As String
        Public ItemType As String
    End Structure

    Private Sub frmImportSheets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Import Wizard"
            ' With the tabs hidden, users move between pages only through Next and Back.
            TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
            ' Designer widths are at 96 DPI and are scaled by GCurDpi/96. At 120 DPI the Item
            ' column goes from 185 to 231.25, which the conversion to Integer rounds to 231.
            DataGridView1.Columns(0).Width = DataGridView1.Columns(0).Width * (GCurDpi / 96)
            DataGridView1.Columns(1).Width = DataGridView1.Columns(1).Width * (GCurDpi / 96)
            DataGridView1.Columns(2).Width = DataGridView1.Columns(2).Width * (GCurDpi / 96)
            DataGridView2.Columns(0).Width = DataGridView2.Columns(0).Width * (GCurDpi / 96)
            DataGridView2.Columns(1).Width = DataGridView2.Columns(1).Width * (GCurDpi / 96)
            DataGridView2.Columns(2).Width = DataGridView2.Columns(2).Width * (GCurDpi / 96)

            _dataGridView1_Col1_width = DataGridView1.Columns(0).Width
            _dataGridView1_Col2_width = DataGridView1.Columns(1).Width

            ImportItemListView.View = View.Details
            ImportItemListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
            ImportItemListView.MultiSelect = False
            ImportItemListView.FullRowSelect = True
            ImportItemListView.HideSelection = False

            ' The list view columns use the same scaling. At 120 DPI, 300 becomes 375 and 70
            ' becomes 88, because 87.5 rounds to the even value.
            Dim ColWidth As Integer = 300 * (GCurDpi / 96)
            ImportItemListView.Columns.Add("Item", ColWidth, HorizontalAlignment.Center)
            ColWidth = 70 * (GCurDpi / 96)
            ImportItemListView.Columns.Add("Status", ColWidth, HorizontalAlignment.Center)

            _isFormLoaded = True
            ' The results panel stays hidden until Timer2_Tick loads a valid workbook.
            Panel2.Visible = False
            ' Timer3 runs the check for running Word and Excel once, after Load returns, so its
            ' question appears over the shown form.
            Timer3.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmImportSheets_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the buttons for each page: page 0 shows Next, page 1 turns Next into Import, and page 2
    ''' disables everything while work runs. NextButton_Click branches on this button text, so the
    ''' text also serves as the wizard state.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                BackButton.Enabled = False
                NextButton.Enabled = True
                NextButton.Text = "Next"
                btnCancel.Enabled = True
            Case 1
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Import"
                btnCancel.Enabled = True
            Case 2
                BackButton.Enabled = False
                NextButton.Enabled = False
                btnCancel.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Opens the chosen workbook through the xls interop types and confirms it carries the product
    ''' marker. Each IndexTable row then goes into DataGridView1 (matched, ticked) or DataGridView2
    ''' (non-matched, unticked, read-only), judged against the PolicyTree table of the open manual.
    ''' Returns False for a busy file, a workbook without the marker, or any error.
    ''' </summary>
    Private Function LoadWorksheetList2() As Boolean
        Dim appXLS As xls.Application = Nothing
        Dim wb As xls.Workbook = Nothing
        Dim ws As xls.Worksheet = Nothing
        Dim index As xls.Worksheet = Nothing

        index = Nothing
        Try
            ' Both result tabs are rebuilt on every load; clearing here also lets the Count < 2
            ' test below add the non-matched tab again.
            TabControl2.TabPages.Clear()
            Panel3.Visible = False

            ' The path is recorded before validation; Timer2_Tick clears it again if this function
            ' returns False.
            _impXlsFilePath = ImpFilePathTextBox.Text

            If File.Exists(_impXlsFilePath) Then
                If CFileInfo.FileInUse(_impXlsFilePath) Then
                    MessageBox.Show(Path.GetFileName(_impXlsFilePath) & " is being used by another process.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Exit Function leaves the result False, so the caller also shows its
                    ' not-exported message after this one.
                    Exit Function
                End If
            End If

            DataGridView1.Rows.Clear()

            appXLS = New xls.ApplicationClass
            ' FileValidation is set only when excelVersion is 3.
            If excelVersion = 3 Then
                appXLS.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
            End If

            ' The second argument is UpdateLinks, so external links are not refreshed while
            ' opening.
            wb = appXLS.Workbooks.Open(_impXlsFilePath, False)

            ' Marker check: cell A1 of sheet "Product Name" must read "Policies Manual", ignoring
            ' case. A missing sheet throws and also returns False, before any grid row is added.
            Try
                ws = wb.Worksheets.Item("Product Name")
                Dim myObject As xls.Range = ws.Cells(1, 1)
                If String.Compare(myObject.Value(), "Policies Manual", True) <> 0 Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            Dim tabpage As New Crownwood.DotNetMagic.Controls.TabPage("Matched Items", DataGridView1)
            TabControl2.TabPages.Add(tabpage)
            TabControl2.Dock = DockStyle.Fill

            ' IndexTable holds one item per row: column 1 is the sheet name, column 2 the item ID,
            ' column 3 the item name and column 4 the item type.
            index = wb.Worksheets.Item("IndexTable")

            ' The whole PolicyTree table is read once here and then filtered in memory for each
            ' index row.
            Dim matchedDT As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyTree")
            Dim rowCount As Integer
            Dim itemID As Integer
            Dim item, sName As String
            Dim ImportItemInfo As ItemInfo
            Dim dr() As DataRow
            Dim strCaption As String
            Dim rcRow As DataRow
            Dim ItemType As String
            Dim myRange As xls.Range
            Dim matchPolicyName As String
            Dim RowIndex As Integer
            Dim tp2 As Crownwood.DotNetMagic.Controls.TabPage
            Dim RowIndex2 As Integer
            ' Reads rows from 1 downward until column 2 is empty or zero. An empty cell converts
            ' to 0, so with items in rows 1 to 5 the loop stops at row 6, and a zero inside the
            ' table ends the scan there.
            Do
                rowCount += 1
                myRange = index.Cells(rowCount, 2)
                itemID = myRange.Value
                If itemID = 0 Then
                    Exit Do
                End If
                myRange = index.Cells(rowCount, 3)
                item = myRange.Value
                myRange = index.Cells(rowCount, 1)
                sName = myRange.Value
                ' When column 3 is empty, the sheet name is used as the item name that is shown
                ' and compared.
                If String.IsNullOrEmpty(item) Then
                    item = sName
                End If
                myRange = index.Cells(rowCount, 4)
                ItemType = myRange.Value

                ImportItemInfo.ItemID = itemID
                ImportItemInfo.WSName = sName
                ImportItemInfo.ItemType = ItemType
                ' Worked case: ID 12 named "leave" against PolicyTree row 12 named "Leave"
                ' compares equal ignoring case and goes to the matched grid. ID 12 named
                ' "Holidays" gives "Non-Match in Policy Name", and ID 99 with no row gives
                ' "Non-Exist in Main file".
                dr = matchedDT.Select("PolicyTreeID = " & itemID)
                strCaption = String.Empty
                If dr.Length > 0 Then
                    rcRow = dr(0)
                    matchPolicyName = rcRow("PolicyName")
                    If String.Compare(matchPolicyName, item, True) <> 0 Then
                        strCaption = "Non-Match in Policy Name"
                    End If
                Else
                    strCaption = "Non-Exist in Main file"
                End If

                If String.IsNullOrEmpty(strCaption) Then
                    RowIndex = DataGridView1.Rows.Add()
                    DataGridView1.Rows(RowIndex).Cells(0).Value = item
                    DataGridView1.Rows(RowIndex).Cells(1).Value = "Matched"
                    DataGridView1.Rows(RowIndex).Cells(2).Value = True
                    DataGridView1.Rows(RowIndex).Tag = ImportItemInfo
                Else
                    'Create 2nd tab
                    If TabControl2.TabPages.Count < 2 Then
                        Panel3.Visible = True
                        tp2 = New Crownwood.DotNetMagic.Controls.TabPage("Non-Matched Items", Panel3)
                        TabControl2.TabPages.Add(tp2)
                        DataGridView2.Rows.Clear()
                    End If
                    RowIndex2 = DataGridView2.Rows.Add()
                    DataGridView2.Rows(RowIndex2).Cells(0).Value = item
                    DataGridView2.Rows(RowIndex2).Cells(1).Value = strCaption
                    DataGridView2.Rows(RowIndex2).Cells(2).Value = False
                    DataGridView2.Rows(RowIndex2).Tag = ImportItemInfo
                    DataGridView2.Rows(RowIndex2).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                    ' Non-matched rows start unticked, and the whole row is read-only.
                    DataGridView2.Rows(RowIndex2).ReadOnly = True
                End If
            Loop
            ' Clears the default first-row highlight left after rows are added.
            DataGridView1.ClearSelection()
            DataGridView2.ClearSelection()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadWorksheetList2", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            Try
                If wb IsNot Nothing Then wb.Close(False)
                If appXLS IsNot Nothing Then appXLS.Quit()
            Catch ex As Exception
            End Try
            If index IsNot Nothing Then releaseObject(index)
            If ws IsNot Nothing Then releaseObject(ws)
            If wb IsNot Nothing Then releaseObject(wb)
            If appXLS IsNot Nothing Then releaseObject(appXLS)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as LoadWorksheetList2, but through the xls97 interop types, and used when
    ''' excelVersion is 1. It sets no FileValidation and labels name mismatches "Non-Match in Name".
    ''' Any change to the matching rules must be made in both functions.
    ''' </summary>
    Private Function LoadWorksheetList2_Ex9() As Boolean
        Dim appXLS As xls97.Application = Nothing
        Dim wb As xls97.Workbook = Nothing
        Dim ws As xls97.Worksheet = Nothing
        Dim index As xls97.Worksheet = Nothing

        index = Nothing
        Try
            TabControl2.TabPages.Clear()
            Panel3.Visible = False

            _impXlsFilePath = ImpFilePathTextBox.Text

            If File.Exists(_impXlsFilePath) Then
                If CFileInfo.FileInUse(_impXlsFilePath) Then
                    MessageBox.Show(Path.GetFileName(_impXlsFilePath) & " is being used by another process.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End If

            DataGridView1.Rows.Clear()

            appXLS = New xls97.ApplicationClass
            wb = appXLS.Workbooks.Open(_impXlsFilePath, False)

            Try
                ws = wb.Worksheets.Item("Product Name")
                Dim myObject As xls97.Range = ws.Cells(1, 1)
                If String.Compare(myObject.Value(), "Policies Manual", True) <> 0 Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            Dim tabpage As New Crownwood.DotNetMagic.Controls.TabPage("Matched Items", DataGridView1)
            TabControl2.TabPages.Add(tabpage)
            TabControl2.Dock = DockStyle.Fill

            index = wb.Worksheets.Item("IndexTable")

            Dim matchedDT As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyTree")
            Dim rowCount As Integer
            Dim itemID As Integer
            Dim item, sName As String
            Dim ImportItemInfo As ItemInfo
            Dim dr() As DataRow
            Dim strCaption As String
            Dim rcRow As DataRow
            Dim ItemType As String
            Dim myRange As xls97.Range
            Dim matchPolicyName As String
            Dim RowIndex As Integer
            Dim tp2 As Crownwood.DotNetMagic.Controls.TabPage
            Dim RowIndex2 As Integer
            Do
                rowCount += 1
                myRange = index.Cells(rowCount, 2)
                itemID = myRange.Value
                If itemID = 0 Then
                    Exit Do
                End If
                myRange = index.Cells(rowCount, 3)
                item = myRange.Value
                myRange = index.Cells(rowCount, 1)
                sName = myRange.Value
                If String.IsNullOrEmpty(item) Then
                    item = sName
                End If
                myRange = index.Cells(rowCount, 4)
                ItemType = myRange.Value

                ImportItemInfo.ItemID = itemID
                ImportItemInfo.WSName = sName
                ImportItemInfo.ItemType = ItemType
                dr = matchedDT.Select("PolicyTreeID = " & itemID)
                strCaption = String.Empty
                If dr.Length > 0 Then
                    rcRow = dr(0)
                    matchPolicyName = rcRow("PolicyName")
                    If String.Compare(matchPolicyName, item, True) <> 0 Then
                        strCaption = "Non-Match in Name"
                    End If
                Else
                    strCaption = "Non-Exist in Main file"
                End If

                If String.IsNullOrEmpty(strCaption) Then
                    RowIndex = DataGridView1.Rows.Add()
                    DataGridView1.Rows(RowIndex).Cells(0).Value = item
                    DataGridView1.Rows(RowIndex).Cells(1).Value = "Matched"
                    DataGridView1.Rows(RowIndex).Cells(2).Value = True
                    DataGridView1.Rows(RowIndex).Tag = ImportItemInfo
                Else
                    'Create 2nd tab
                    If TabControl2.TabPages.Count < 2 Then
                        Panel3.Visible = True
                        tp2 = New Crownwood.DotNetMagic.Controls.TabPage("Non-Matched Items", Panel3)
                        TabControl2.TabPages.Add(tp2)
                        DataGridView2.Rows.Clear()
                    End If
                    RowIndex2 = DataGridView2.Rows.Add()
                    DataGridView2.Rows(RowIndex2).Cells(0).Value = item
                    DataGridView2.Rows(RowIndex2).Cells(1).Value = strCaption
                    DataGridView2.Rows(RowIndex2).Cells(2).Value = False
                    DataGridView2.Rows(RowIndex2).Tag = ImportItemInfo
                    DataGridView2.Rows(RowIndex2).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                    DataGridView2.Rows(RowIndex2).ReadOnly = True
                End If
            Loop
            DataGridView1.ClearSelection()
            DataGridView2.ClearSelection()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadWorksheetList2_Ex9", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            Try
                If wb IsNot Nothing Then wb.Close(False)
                If appXLS IsNot Nothing Then appXLS.Quit()
            Catch ex As Exception
            End Try
            If index IsNot Nothing Then releaseObject(index)
            If ws IsNot Nothing Then releaseObject(ws)
            If wb IsNot Nothing Then releaseObject(wb)
            If appXLS IsNot Nothing Then releaseObject(appXLS)
        End Try
    End Function

    ''' <summary>
    ''' Kills every process named WINWORD or EXCEL on the machine, not only ones this form started.
    ''' Their unsaved work is lost, which is what Timer3_Tick warns about.
    ''' </summary>
    Sub KillWordAndExcelProcess()
        Dim myProcess As Process
        For Each myProcess In Process.GetProcessesByName("WINWORD")
            myProcess.Kill()
        Next myProcess
        For Each myProcess In Process.GetProcessesByName("EXCEL")
            myProcess.Kill()
        Next myProcess
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        'Kill all WINWORD and EXCEL processes before browse
        KillWordAndExcelProcess()

        OpenFileDialog1.Title = "Select File"
        OpenFileDialog1.Filter = _mainForm.ProdTitle & " File (*.xls;*.xlsx)|*.xls;*.xlsx"
        OpenFileDialog1.FileName = ""
        ' Loading is deferred to Timer2 so the dialog closes and the form repaints before Excel is
        ' automated. The results panel stays hidden until that load succeeds.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ImpFilePathTextBox.Text = OpenFileDialog1.FileName
            Panel2.Visible = False
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On page 0, Next shows the busy page, checks that something is ticked, starts Word if any RTF
    ''' item is ticked, and fills the queue list for page 1. On page 1 the same button runs the
    ''' import.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Try
            If NextButton.Text = "Next" Then
                TabControl1.SelectedIndex = 2
                ' Repaints the busy image now, because the work below runs on the UI thread and
                ' blocks painting until it ends.
                PictureBox1.Refresh()

                Dim AnyRTFSelected As Boolean
                ' AnyRTFSelected starts False here, and the count only ever sets it to True.
                If GetTheNumberOfTicked(AnyRTFSelected) = 0 Then
                    TabControl1.SelectedIndex = 0
                    MessageBox.Show("No item has been selected." & vbCrLf & "Please, select items first.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If

                If AnyRTFSelected And Not _wordAppInitialized Then
                    InitWordApp()
                End If

                If PopulateImportItemListView() Then
                    TabControl1.SelectedIndex = 1
                Else
                    TabControl1.SelectedIndex = 0
                End If
            ElseIf NextButton.Text = "Import" Then
                Import()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' The guard keeps the index from going below 0, so Back on page 0 does nothing.
        If TabControl1.SelectedIndex - 1 > -1 Then
            TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Clicks are only meant to toggle check boxes, so the selection highlight is cleared each
    ''' time.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Returns the Include value of the first DataGridView1 row whose column 0 is empty and whose
    ''' column 1 equals WSName, compared case-sensitively. Returns False when no row qualifies.
    ''' </summary>
    Private Function WorksheetTicked(ByVal WSName As String) As Boolean
        Dim Result As Boolean

        For Index = 0 To DataGridView1.Rows.Count - 1
            If String.IsNullOrEmpty(DataGridView1.Rows(Index).Cells(0).Value) Then
                Dim tmpWSName As String = DataGridView1.Rows(Index).Cells(1).Value
                If WSName = tmpWSName Then
                    If DataGridView1.Rows(Index).Cells(2).Value Then
                        Result = True
                        Exit For
                    End If
                End If
            End If
        Next Index

        Return Result
    End Function

    ''' <summary>
    ''' The TE license key is set before InitializeComponent, so it is in place before any designer
    ''' control is created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        SubSystems.TE.Tern.TerSetLicenseKey("YOUR-LICENSE-KEY")

        InitializeComponent()
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        DataGridView2.ClearSelection()
    End Sub

    ''' <summary>
    ''' Starts Word, shows it with a new document, sets its window position and size, then quits it.
    ''' The word97 types are used when excelVersion is 1 and the word types when it is above 1.
    ''' </summary>
    Private Sub InitWordApp()
        Dim myWordApp As word.Application
        Dim myWordApp97 As word97.Application
        Dim myWordDoc As word.Document
        Dim myWordDoc97 As word97.Document

        Try
            If excelVersion = 1 Then
                myWordApp97 = New word97.ApplicationClass
                myWordApp97.Visible = True
                myWordDoc97 = myWordApp97.Documents.Add
                myWordApp97.Left = 0
                myWordApp97.Top = 0
                myWordApp97.Width = 400
                myWordApp97.Height = 150
                myWordApp97.Quit()
            ElseIf excelVersion > 1 Then
                myWordApp = New word.ApplicationClass
                If excelVersion = 3 Then myWordApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
                myWordApp.Visible = True
                myWordDoc = myWordApp.Documents.Add
                myWordApp.Left = 0
                myWordApp.Top = 0
                myWordApp.Width = 400
                myWordApp.Height = 150
                myWordApp.Quit()
            End If

            _wordAppInitialized = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitWordApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the queue, disables the wizard buttons and hands this form to ImportData. The path
    ''' chosen by excelVersion matches the one used for loading. The form closes afterwards whether
    ''' or not the import reported success, unless an exception is thrown.
    ''' </summary>
    Private Sub Import()
        Try
            ' The queue is rebuilt from the current ticks so it matches the grids at the moment
            ' Import runs.
            PopulateImportItemListView()
            BackButton.Enabled = False
            NextButton.Enabled = False
            btnCancel.Enabled = False
            Dim Import As New ImportData
            Import.ImportPoliciesForm = Me
            If excelVersion = 1 Then
                If Import.ImportEx9(_impXlsFilePath) Then
                    MessageBox.Show("Imported successfully!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            ElseIf excelVersion > 1 Then
                If Import.Import(_impXlsFilePath) Then
                    MessageBox.Show("Imported successfully!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Re-enables Close so the user can leave after an error; Back and Next stay disabled.
            btnCancel.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: disabling on entry stops the 10 ms timer from firing again while the slow load
    ''' runs.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False

        If Not String.IsNullOrEmpty(ImpFilePathTextBox.Text) Then
            ' Reloads only for a new path. Picking the same file again after a successful load
            ' keeps the current grids and ticks.
            If String.IsNullOrEmpty(_impXlsFilePath) OrElse _impXlsFilePath <> ImpFilePathTextBox.Text Then
                Dim bResult As Boolean
                If excelVersion = 1 Then
                    bResult = LoadWorksheetList2_Ex9()
                ElseIf excelVersion > 1 Then
                    bResult = LoadWorksheetList2()
                End If
                If Not bResult Then
                    ' Clearing the remembered path lets the same file be picked and tried again.
                    _impXlsFilePath = String.Empty
                    If TabControl1.SelectedIndex > 0 Then TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
                    MessageBox.Show("Selected file is not exported by " & _mainForm.ProdTitle & "." & vbCrLf & "Please, select the file again.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    Panel2.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts ticked rows in both grids and reports through AnyRTFSelected whether any ticked
    ''' item's type is RTF, ignoring case. With three rows ticked in DataGridView1 and one in
    ''' DataGridView2 it returns 4; a result of 0 sends Next back to page 0.
    ''' </summary>
    Private Function GetTheNumberOfTicked(ByRef AnyRTFSelected As Boolean) As Integer
        Dim RowIndex, TickCount As Integer
        Dim ImportItemInfo As ItemInfo

        For RowIndex = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(RowIndex).Cells(2).Value Then
                ImportItemInfo = DataGridView1.Rows(RowIndex).Tag
                If ImportItemInfo.ItemType.ToUpper = "RTF" Then AnyRTFSelected = True
                TickCount = TickCount + 1
            End If
        Next

        For RowIndex = 0 To DataGridView2.Rows.Count - 1
            If DataGridView2.Rows(RowIndex).Cells(2).Value Then
                ImportItemInfo = DataGridView2.Rows(RowIndex).Tag
                If ImportItemInfo.ItemType.ToUpper = "RTF" Then AnyRTFSelected = True
                TickCount = TickCount + 1
            End If
        Next

        Return TickCount
    End Function

    ''' <summary>
    ''' Fills page 1 with one row per ticked item, matched items first, all with status Queued.
    ''' "Starting..." and "Ending..." rows bracket them and carry no tag, so with two ticked items
    ''' the list has four entries.
    ''' </summary>
    Private Function PopulateImportItemListView() As Boolean
        Try
            Dim ImportItemInfo As ImportPoliciesForm.ItemInfo
            Dim result As Boolean
            Dim pName As String

            ImportItemListView.Items.Clear()

            Dim lvw As ListViewItem
            lvw = ImportItemListView.Items.Add("Starting...")
            lvw.SubItems.Add("Queued")
            Dim row As DataGridViewRow
            For rowIndex As Integer = 0 To DataGridView1.Rows.Count - 1
                row = DataGridView1.Rows(rowIndex)
                ImportItemInfo = row.Tag
                If row.Cells(2).Value Then
                    pName = row.Cells(0).Value.ToString
                    lvw = ImportItemListView.Items.Add(pName)
                    lvw.Tag = ImportItemInfo
                    lvw.SubItems.Add("Queued")
                End If
            Next rowIndex

            For rowIndex As Integer = 0 To DataGridView2.Rows.Count - 1
                row = DataGridView2.Rows(rowIndex)
                ImportItemInfo = row.Tag
                If row.Cells(2).Value Then
                    pName = row.Cells(0).Value.ToString
                    lvw = ImportItemListView.Items.Add(pName)
                    lvw.Tag = ImportItemInfo
                    lvw.SubItems.Add("Queued")
                End If
            Next rowIndex

            lvw = ImportItemListView.Items.Add("Ending...")
            lvw.SubItems.Add("Queued")

            result = True
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateImportItemListView", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Releases a COM reference through Marshal.ReleaseComObject. The Finally block forces a
    ''' garbage collection every time, even when the release throws.
    ''' </summary>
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
    ''' One-shot check after load: if any WINWORD or EXCEL process is running, it asks whether they
    ''' may be killed when Browse is used. Answering No closes the wizard.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False

        Dim oProcesses() As Process
        Dim AliveApps As Boolean
        oProcesses = Process.GetProcessesByName("WINWORD")
        If oProcesses.Length > 0 Then AliveApps = True
        oProcesses = Process.GetProcessesByName("EXCEL")
        If oProcesses.Length > 0 Then AliveApps = True

        If AliveApps Then
            If MessageBox.Show("Word/Excel application is currently running on the computer." & vbCrLf & _
                    "All Word/Excel documents must be closed before running import." & vbCrLf & vbCrLf & _
                    "Would you like the program to force them to be closed when it browses to file?" & vbCrLf & vbCrLf & _
                    "(Alert!: Please, make sure to save all your current work before clicking 'Browse' button.)", _mainForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.No Then
                Me.Close()
            End If
        End If
    End Sub
End Class
