Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports BRADANOR_Product_Activation
Imports Microsoft.VisualBasic.FileIO
''' <summary>
''' Caller contract: set MainForm before showing the form, because Load and btnOK_Click use
''' _mainForm without a null check. When the dialog closes with DialogResult.OK, read pmFilePath for
''' the chosen or new file and IsNew to tell the two apart.
''' </summary>
Public Class frmNewOpen
    ''' <summary>
    ''' Resolved once, when the form is constructed, under the "PM Template" folder beside the
    ''' executable. The two paths below live under CommonAppDataProductDir instead.
    ''' </summary>
    Private _pmTemplateFilePath As String = Path.Combine(Application.StartupPath, "PM Template\" & gbBlankTemplateFileName)

    Private _pmSampleManualFilePath As String = Path.Combine(Application.StartupPath, "PM Template\" & gbSampleTemplateFileName)
    ''' <summary>
    ''' These two common-data paths are what the Recent and Workspace lists offer. Each is only
    ''' listed when the file exists at load time.
    ''' </summary>
    Private _emptyManualPath As String = System.IO.Path.Combine(CommonAppDataProductDir, "PM Template\" & gbEmptyManualFileName)
    Private _sampleManualPath As String = System.IO.Path.Combine(CommonAppDataProductDir, "PM Template\" & gbSampleManualFileName)
    ''' <summary>
    ''' Used both ways. Set before showing, it picks the starting folder for the New tab and for the
    ''' Other Files dialog. After OK it holds the file to open or create.
    ''' </summary>
    Private _pmFilePath As String
    ''' <summary>
    ''' btnOK_Click only ever sets this to True, for the New tab. Opening an existing file leaves
    ''' whatever value the caller last set.
    ''' </summary>
    Private _isNew As Boolean
    ''' <summary>
    ''' Filled in the constructor, before Load runs. PopulateRecentListView can therefore iterate it
    ''' without a null check.
    ''' </summary>
    Private _recentFilesListBox As System.Windows.Forms.ListBox
#Region "Properties"

    Public ReadOnly Property SampleManualPath() As String
        Get
            Return _sampleManualPath
        End Get
    End Property
    Private _mainForm As MainForm
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            _mainForm = Value
        End Set
    End Property
    Public Property IsNew() As Boolean
        Get
            Return _isNew
        End Get
        Set(ByVal Value As Boolean)
            _isNew = Value
        End Set
    End Property
    Public ReadOnly Property PmTemplateFilePath() As String
        Get
            Return _pmTemplateFilePath
        End Get
    End Property
    Public ReadOnly Property PmSampleManualFilePath() As String
        Get
            Return _pmSampleManualFilePath
        End Get
    End Property
    Public Property pmFilePath() As String
        Get
            Return _pmFilePath
        End Get
        Set(ByVal Value As String)
            _pmFilePath = Value
        End Set
    End Property
    ''' <summary>
    ''' Selects a page by index into TabPages, so a bad index throws. Load can still override this:
    ''' first-ever entry selects page 0, a PRO edition selects page 2, and other editions remove
    ''' page 2.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal Value As Integer)
            Me.TabControl1.TabPages(Value).Selected = True
        End Set
    End Property


    Public ReadOnly Property RecentFilesListBox() As ListBox
        Get
            Return _recentFilesListBox
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Order matters here. All three tabs are populated before any tab is removed, and the
    ''' selection fix-ups come last. After that, TabControl1_Click is run by hand so the initially
    ''' selected Recent tab gets focus and a selected row.
    ''' </summary>
    Private Sub frmNewOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.TabControl1.PositionTop = True

        ' The toolbar is hidden, but its button images are reused as tab icons.
        Me.NewTabPage.Image = Me.NewToolStripButton.Image
        Me.RecentTabPage.Image = Me.OpenToolStripButton.Image

        InitNewTab()
        PopulateRecentListView()
        PopulateWsListView()
        ' In demo builds the box stays checked and cannot be cleared.
        Me.sampleTemplateCheckBox.Checked = True
        If IsDemoVersion Then
            sampleTemplateCheckBox.Enabled = False
        End If
        ' The flag is cleared on the spot, so only the first dialog ever shown opens on the New
        ' tab.
        If _mainForm.IsFirstEntryEver Then
            _mainForm.IsFirstEntryEver = False

            Me.TabControl1.TabPages(0).Selected = True

        End If
        ' PRO editions hide the tab strip entirely, so the Workspace page is the only reachable
        ' page. Other editions delete index 2, which relies on the designer order New, Recent,
        ' Workspace.
        If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.PRO Then
            Me.Text = "Workspace"
            TabControl1.SelectedIndex = 2
            TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Else
            TabControl1.TabPages.RemoveAt(2)

        End If
        Me.TabControl1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The destination folder defaults to the folder of the previous file, or else My Documents.
    ''' The box is disabled, so only browseButton can change it.
    ''' </summary>
    Private Sub InitNewTab()
        Try

            Me.handbookNameTextBox.Text = ""
            If String.IsNullOrEmpty(_pmFilePath) Then
                destinationFolderTextBox.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                destinationFolderTextBox.Text = Path.GetDirectoryName(_pmFilePath)
            End If
            destinationFolderTextBox.Enabled = False

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in InitNewTab", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Column widths scale from 96 DPI. At 144 DPI, for example, 200 becomes 300 and 330 becomes
    ''' 495. Row 0 is always "Other Files..." with the sentinel tag "OtherFiles". Sample rows carry
    ''' no Path subitem, while recent rows show the full path.
    ''' </summary>
    Private Sub PopulateRecentListView()
        Dim ListItemx As ListViewItem
        Dim recentPath As String
        Dim I, width As Integer

        Try
            RecentListView.View = View.Details
            RecentListView.SmallImageList = ImageList1

            RecentListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
            RecentListView.MultiSelect = False
            RecentListView.FullRowSelect = True

            RecentListView.HideSelection = False

            width = CInt(200 * (GCurDpi / 96))
            RecentListView.Columns.Add("Recent Handbook", width, HorizontalAlignment.Left)
            width = CInt(330 * (GCurDpi / 96))
            RecentListView.Columns.Add("Path", width, HorizontalAlignment.Left)
            ListItemx = RecentListView.Items.Add("Other Files...", 8)
            ListItemx.Tag = "OtherFiles"

            If File.Exists(_sampleManualPath) Then
                ListItemx = RecentListView.Items.Add(Path.GetFileNameWithoutExtension(_sampleManualPath), 1)
                ListItemx.Tag = _sampleManualPath
            End If
            ' The two extra bundled samples are offered only when the running assembly's name
            ' matches exactly.
            If My.Application.Info.AssemblyName = "OHSDotNET" Then
                recentPath = Path.Combine(CommonAppDataProductDir, "PM Template\Sample Manual (2011 OHS).hsp")
                If File.Exists(recentPath) Then
                    ListItemx = RecentListView.Items.Add(Path.GetFileNameWithoutExtension(recentPath), 1)
                    ListItemx.Tag = recentPath
                End If
                recentPath = Path.Combine(CommonAppDataProductDir, "PM Template\Sample Manual WHS Construction.hsp")
                If File.Exists(recentPath) Then
                    ListItemx = RecentListView.Items.Add(Path.GetFileNameWithoutExtension(recentPath), 1)
                    ListItemx.Tag = recentPath
                End If
            End If
            ' Recent paths are listed in settings order and are not checked for existence here.
            ' btnOK_Click checks a path only when it is chosen.
            For I = 0 To _recentFilesListBox.Items.Count - 1
                recentPath = CStr(_recentFilesListBox.Items(I))
                ListItemx = RecentListView.Items.Add(Path.GetFileName(recentPath), 9)
                ListItemx.SubItems.Add(recentPath)
                ListItemx.Tag = recentPath
            Next
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in PopulateRecentListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' The caption comes from the PolicyTree table when it exists. For the empty manual: more than
    ''' one row shows the first row's PolicyName with icon 12. Exactly one row shows the file name
    ''' with icon 10 if that name is "Empty Manual" (case-insensitive), otherwise the PolicyName
    ''' with icon 12. No rows or no table shows the file name with icon 10.
    ''' </summary>
    Private Sub PopulateWsListView()
        Dim ListItemx As ListViewItem = Nothing
        Dim width As Integer
        Dim strColumnHeader As String
        Try
            wsListView.View = View.Details
            wsListView.SmallImageList = ImageList1

            wsListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
            wsListView.MultiSelect = False
            wsListView.FullRowSelect = True

            wsListView.HideSelection = False

            width = CInt(550 * (GCurDpi / 96))
            strColumnHeader = "Available Handbook"
            wsListView.Columns.Add(strColumnHeader, width, HorizontalAlignment.Left)
            If File.Exists(_emptyManualPath) Then
                If clsDatabase.CheckIfTableExists2(_emptyManualPath, "PolicyTree") Then
                    Dim dt As DataTable
                    dt = clsDatabase.ExecuteReader2(_emptyManualPath, "SELECT * FROM PolicyTree")
                    If dt.Rows.Count > 1 Then
                        ListItemx = wsListView.Items.Add(dt.Rows(0)("PolicyName").ToString, 12)
                    ElseIf dt.Rows.Count > 0 Then

                        If String.Compare(CStr(dt.Rows(0)("PolicyName")), "Empty Manual", True) = 0 Then
                            ListItemx = wsListView.Items.Add(Path.GetFileNameWithoutExtension(_emptyManualPath), 10)
                        Else
                            ListItemx = wsListView.Items.Add(dt.Rows(0)("PolicyName").ToString, 12)
                        End If
                    Else
                        ListItemx = wsListView.Items.Add(Path.GetFileNameWithoutExtension(_emptyManualPath), 10)
                    End If

                Else
                    ListItemx = wsListView.Items.Add(Path.GetFileNameWithoutExtension(_emptyManualPath), 10)
                End If

                ' btnOK_Click opens whatever the Tag holds, so the path goes here whatever caption
                ' was chosen above.
                ListItemx.Tag = _emptyManualPath
            End If

            If File.Exists(_sampleManualPath) Then
                If clsDatabase.CheckIfTableExists2(_sampleManualPath, "PolicyTree") Then
                    Dim dt As DataTable
                    ' For the sample, the row with PNodeID = 0 gives the caption; it always gets
                    ' icon 11.
                    dt = clsDatabase.ExecuteReader2(_sampleManualPath, "SELECT * FROM PolicyTree WHERE PNodeID = 0")
                    If dt.Rows.Count > 0 Then
                        ListItemx = wsListView.Items.Add(dt.Rows(0)("PolicyName").ToString, 11)
                    Else
                        ListItemx = wsListView.Items.Add(Path.GetFileNameWithoutExtension(_sampleManualPath), 11)
                    End If
                Else
                    ListItemx = wsListView.Items.Add(Path.GetFileNameWithoutExtension(_sampleManualPath), 11)
                End If
                ListItemx.Tag = _sampleManualPath
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in PopulateWsListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' The settings INI is decrypted to a GUID-named copy in Decrypted_FileDir, so separate runs
    ''' never share a temp file. Keys "File 1" to "File 5" are read and blank ones skipped, then the
    ''' copy is deleted. A missing settings file yields an empty list, and a failed decryption
    ''' throws.
    ''' </summary>
    Private Function GetRecentFilesListBox() As ListBox
        Dim I As Integer
        Dim filepath As String
        Dim newlistbox As New System.Windows.Forms.ListBox
        Dim prevdecrySetFPath As String
        If File.Exists(Path.Combine(CommonAppDataProductDir, SettingsINIFileName)) Then
            prevdecrySetFPath = Guid.NewGuid.ToString
            If Not clsCommonMod.DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), Path.Combine(Decrypted_FileDir, prevdecrySetFPath & ".ini")) Then
                Throw New Exception("File Decryption failed!")
            End If
            For I = 1 To 5
                filepath = INIAcc.INIRead(Path.Combine(Decrypted_FileDir, prevdecrySetFPath & ".ini"), "Recent Files", "File " & I.ToString, "")
                If Not String.IsNullOrEmpty(filepath) Then
                    newlistbox.Items.Add(filepath)
                End If
            Next I
            If File.Exists(Path.Combine(Decrypted_FileDir, prevdecrySetFPath & ".ini")) Then Kill(Path.Combine(Decrypted_FileDir, prevdecrySetFPath & ".ini"))
        End If
        Return newlistbox

    End Function

    ''' <summary>
    ''' The action depends on the selected tab's Name. Each successful branch sets _pmFilePath and
    ''' DialogResult.OK before closing. Every failure or cancelled choice leaves the dialog open for
    ''' another try.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click


        Dim newHspTitle As String, newHspFilsPath As String
        Try
            If TabControl1.SelectedTab.Name = "RecentTabPage" Then
                If RecentListView.SelectedItems.Count > 0 Then
                    ' The sentinel tag marks the "Other Files..." row. Any other row's Tag is a
                    ' full path.
                    If RecentListView.SelectedItems(0).Tag = "OtherFiles" Then
                        If String.IsNullOrEmpty(_pmFilePath) Then
                            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                        Else
                            OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(_pmFilePath)
                        End If
                        OpenFileDialog1.Filter = _mainForm.ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt

                        OpenFileDialog1.FileName = ""
                        ' Cancelling the file dialog falls through to the Exit Sub below, so this
                        ' dialog stays open.
                        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            _pmFilePath = OpenFileDialog1.FileName
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                            Exit Sub
                        End If
                    Else
                        ' A recorded file may have been moved or deleted since it was saved, so
                        ' existence is checked at selection time.
                        If File.Exists(CStr(RecentListView.SelectedItems(0).Tag)) Then
                            _pmFilePath = CStr(RecentListView.SelectedItems(0).Tag)
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            MessageBox.Show("File does not exist.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If

                    End If
                    Exit Sub
                End If
            ElseIf TabControl1.SelectedTab.Name = "NewTabPage" Then
                ' The trimmed name becomes the file name, with ProdFileExt appended and nothing
                ' else checked.
                newHspTitle = handbookNameTextBox.Text.Trim
                newHspFilsPath = destinationFolderTextBox.Text.Trim
                If String.IsNullOrEmpty(newHspTitle) Then
                    MessageBox.Show("Please, type new handbook name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    handbookNameTextBox.Text = String.Empty
                    handbookNameTextBox.Focus()
                    Exit Sub
                End If

                If String.IsNullOrEmpty(newHspFilsPath) Then
                    MessageBox.Show("Please, select destination folder.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Avoids a doubled separator. A folder of "C:\" plus the name "Safety" gives
                ' "C:\Safety" & ProdFileExt, and "C:\Docs" gives "C:\Docs\Safety" & ProdFileExt.
                If newHspFilsPath.EndsWith("\") Then
                    _pmFilePath = newHspFilsPath & newHspTitle & ProdFileExt
                Else
                    _pmFilePath = newHspFilsPath & "\" & newHspTitle & ProdFileExt
                End If
                ' Refuses to reuse an existing file name and reselects the name so it can be
                ' retyped.
                If File.Exists(_pmFilePath) Then
                    MessageBox.Show("[" & newHspTitle & "] already exists in destination folder.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    handbookNameTextBox.Focus()
                    handbookNameTextBox.SelectAll()
                    Exit Sub
                End If
                _isNew = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            ElseIf TabControl1.SelectedTab.Name = "WSTabPage" Then
                If wsListView.SelectedItems.Count > 0 Then
                    If File.Exists(CStr(wsListView.SelectedItems(0).Tag)) Then
                        _pmFilePath = CStr(wsListView.SelectedItems(0).Tag)
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("File does not exist.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' A double-click runs the same path as OK, including the existence check.
    ''' </summary>
    Private Sub RecentListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecentListView.DoubleClick
        Call btnOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Row 0 is always "Other Files...", so choosing the Recent tab preselects it. Pressing OK
    ''' without picking a row opens the file dialog.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = "RecentTabPage" Then
            RecentListView.Focus()
            If RecentListView.Items.Count > 0 Then
                RecentListView.Items(0).Selected = True

            End If
        ElseIf TabControl1.SelectedTab.Name = "NewTabPage" Then

        End If
    End Sub

    Private Sub NewListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call btnOK_Click(sender, e)
    End Sub

    Private Sub ImportListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call btnOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' btnClose is the form's CancelButton and has DialogResult.Cancel, so closing here reports
    ''' Cancel to the caller.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Reads the recent files at construction. A decryption failure therefore surfaces as an
        ' exception from New.
        _recentFilesListBox = GetRecentFilesListBox()
    End Sub

    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click
        Try
            ' The folder dialog opens at the current destination folder. Cancelling it leaves the
            ' text unchanged.
            FolderBrowserDialog1.SelectedPath = destinationFolderTextBox.Text
            If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
                destinationFolderTextBox.Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in browseButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the name box acts like clicking OK, validation included.
    ''' </summary>
    Private Sub handbookNameTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles handbookNameTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Same route as OK for the Workspace tab, including the existence check.
    ''' </summary>
    Private Sub wsListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wsListView.DoubleClick
        Call btnOK_Click(sender, e)
    End Sub
End Class
